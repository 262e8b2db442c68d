Imports System.IO
Imports System.Net
Imports System.Net.Sockets
Imports System.Security.Cryptography
Imports System.Text
Imports INILib

''' <summary>
''' Runs a line-based TCP chat server. Main2 loads the user and permission INI files, starts a
''' listener on port 41100 and a console-command thread, then accepts clients one at a time. For
''' each client it checks an "ID:password:version" login against the user file and starts a
''' listenToConnection thread. Each worker reads lines, passes them through the sender's spam
''' detector and dispatches them by prefix to broadcast, private, moderation, game and admin
''' handlers; most handlers are gated by isAllowed against the groups built from the permission
''' file. All threads share the module fields: ConnectionList (replaced as a whole under
''' ConnectionLock), the in-memory iniUser sections with their online, play and ban flags,
''' Detectors, strRoot and the update state. Changes to iniUser reach disk only when a console
''' command, /sd or a $pex group or color command calls Save.
''' </summary>
Module Module3
    ''' <summary>
    ''' Holds whichever socket the accept loop in Main2 took last. Each connection's streams are
    ''' copied into its NewConnection, so the worker threads do not use this field.
    ''' </summary>
    Dim Client As New TcpClient
    Dim Server As TcpListener
    ''' <summary>
    ''' IPAddress.Any binds the listener to every local IPv4 interface; clients connect to port
    ''' 41100.
    ''' </summary>
    Dim IPEndPnt As New IPEndPoint(System.Net.IPAddress.Any, 41100)
    ' Replaced under ConnectionLock, never changed in place, so a loop on another thread keeps its own list.
    Dim ConnectionList As New List(Of NewConnection)
    ''' <summary>
    ''' Taken only by the code that replaces ConnectionList: the accept loop and the worker cleanup.
    ''' Readers iterate whatever list reference they picked up, without locking.
    ''' </summary>
    Dim ConnectionLock As New Object
    ''' <summary>
    ''' Filled once in Main2 from the numbers-section keys. Login accepts only IDs found here, so an
    ''' ID added to the user file later is refused until restart.
    ''' </summary>
    Dim Numberlist As New List(Of String)
    ''' <summary>
    ''' Nicks from the numbers-section values, stored at the same index as their ID in Numberlist.
    ''' </summary>
    Dim Nicklist As New List(Of String)
    ''' <summary>
    ''' Color values in color-section order; rebuilt by the console /reload and by $pex color after
    ''' a color change.
    ''' </summary>
    Dim Colorlist As New List(Of String)
    Dim Prefixlist As New List(Of String)
    ''' <summary>
    ''' Every message passed to SendToMonitor, kept in order and replayed line by line to a client
    ''' that logs in with ID 0000.
    ''' </summary>
    Dim Protocol As New List(Of String)
    ''' <summary>
    ''' Stadt-Land-Fluss games created through an --slf CREATE command. The handlers find games by
    ''' comparing Identifier with the three-character id taken from each command.
    ''' </summary>
    Dim SLFGames As New List(Of SLF)

    ''' <summary>
    ''' File reference announced by an authorized update§ command. Login and the update§ handler
    ''' send it to clients whose version differs from versions/latest.
    ''' </summary>
    Dim strUFile As String = String.Empty
    ''' <summary>
    ''' Description sent along with strUFile; set by updatedescription§ from a client whose group
    ''' passes isAllowed("***").
    ''' </summary>
    Dim strUDesc As String
    ''' <summary>
    ''' Nick of the session root, claimed through /imtheroot and cleared by the console /clearroot.
    ''' That nick is exempt from spam muting and cannot be muted, banned or kicked; only that nick
    ''' may use /closeall, /sd and $pex group.
    ''' </summary>
    Dim strRoot As String

    ''' <summary>
    ''' Path of the loaded user file; every iniUser.Save writes back to it.
    ''' </summary>
    Dim Pfad As String
    ''' <summary>
    ''' Path of the loaded permission file, read only at startup.
    ''' </summary>
    Dim Pfad2 As String
    ''' <summary>
    ''' True when both file paths came from the command line, which skips the console prompts.
    ''' </summary>
    Dim boolUsingParams As Boolean
    ''' <summary>
    ''' Settings passed to Module2.RijndaelSimple.Decrypt, assigned at the start of Main2 and used
    ''' for every stored password, both at login and in AnswerPex.
    ''' </summary>
    Dim passPhrase, saltValue, hashAlgorithm As String
    Dim passwordIterations As Integer
    Dim initVector As String
    Dim keySize As Integer

    ''' <summary>
    ''' Hashes the UTF-8 bytes of input with the given MD5 instance and returns them as lowercase
    ''' hex without separators. An MD5 digest is 16 bytes, so the result is 32 characters, unlike
    ''' the hyphenated uppercase SHA1 form the login compares.
    ''' </summary>
    Public Function GetMd5Hash(ByVal md5Hash As MD5, ByVal input As String) As String
        ' Byte-Array erstellen
        Dim data As Byte() = md5Hash.ComputeHash(Encoding.UTF8.GetBytes(input))

        ' StringBuilder-Instanz erstellen
        Dim sBuilder As New StringBuilder()

        ' Byte-Array durchlaufen
        Dim i As Integer
        For i = 0 To data.Length - 1
            ' The x2 format gives two lowercase hex digits per byte, so 10 becomes 0a and 255
            ' becomes ff. Leading zeros are kept and each byte adds exactly two characters.
            sBuilder.Append(data(i).ToString("x2"))
        Next i

        ' Erstellt werten und zurückgeben
        Return sBuilder.ToString()
    End Function

    ''' <summary>
    ''' Spam detectors, one per nick, created at login when none regards that nick yet. On
    ''' disconnect a detector is removed unless the user's group has CMC, so such users keep their
    ''' detector across reconnects.
    ''' </summary>
    Dim Detectors As New List(Of SpamDetector.Detector)

    ''' <summary>
    ''' Groups built by getAllGroups from the permission file's sections; isAllowed stops at the
    ''' first group whose Name matches.
    ''' </summary>
    Dim Grouplist As New List(Of Usergroup)

    ''' <summary>
    ''' Writes s to each connection in the list current at the call. It skips the connection whose
    ''' nick equals exclude and any user whose bann flag is "True". A write error on one client is
    ''' swallowed so the others still get the line.
    ''' </summary>
    Private Sub SendToAllClients(ByVal s As String, Optional exclude As String = "")
        For Each c As NewConnection In ConnectionList
            ' The ban flag is read live from iniUser for each recipient, so a ban takes effect on
            ' the next broadcast.
            If c.Nick <> exclude AndAlso iniUser.Sections("bann").KeyValues(c.ID).Value <> "True" Then
                ' A failed write leaves the connection listed; it is removed only when its own
                ' worker's read fails.
                Try
                    c.wStream.WriteLine(s)
                    c.wStream.Flush()
                Catch : End Try
            End If
        Next
    End Sub

    ''' <summary>
    ''' Returns the first connection whose nick matches. When none does, it returns Nothing, the
    ''' default of a function that ends without Return.
    ''' </summary>
    Private Function GetConnection(_nick As String) As NewConnection
        For Each c As NewConnection In ConnectionList
            If c.Nick = _nick Then
                Return c
            End If
        Next
    End Function

    Private Sub SendToOneClient(Type As Integer, c As NewConnection, s As String, Optional sender As String = "")
        If Type = 0 Then
            Try
                ' For example, s "/success" goes out as "/v/success", the form the login uses to
                ' confirm acceptance.
                c.wStream.WriteLine("/v" & s)

                c.wStream.Flush()
            Catch
            End Try
        End If

        If Type = 1 Then
            Try
                ' For example, s "hi" from sender "Bob" is written as "@hi@Bob".
                c.wStream.WriteLine("@" & s & "@" & sender)
                c.wStream.Flush()
            Catch
            End Try
        End If

        If Type = 2 Then
            Try
                c.wStream.WriteLine(s)
                c.wStream.Flush()
            Catch
            End Try
        End If
    End Sub


    ''' <summary>
    ''' Reads the user and permission file paths from the first two program arguments; args(0) is
    ''' the program itself.
    ''' </summary>
    Public Sub ExecuteParameter()
        Try
            Dim args() As String = Environment.GetCommandLineArgs() 'Holt sich die Argumente die der Programmaufruf mitführt

            ' With no arguments, args(1) throws IndexOutOfRangeException and the Catch leaves
            ' boolUsingParams False. With only one argument, Pfad is set but args(2) throws before
            ' the flag is set, so Main2 still prompts for both files.
            If args(1) <> Nothing Then

                Pfad = args(1)
                Pfad2 = args(2)
                boolUsingParams = True
            Else
                boolUsingParams = False
            End If
        Catch

        End Try
    End Sub
    ''' <summary>
    ''' Starts the server and runs its accept loop endlessly. In order, it sets the cipher values,
    ''' loads both INI files, fills the ID, nick and color lists, builds the groups, and starts the
    ''' listener and the console thread. The cipher values and groups must be ready before the loop,
    ''' because every login decrypts a password and calls isAllowed.
    ''' </summary>
    Public Sub Main2()
        passPhrase = "Pas5pr@se"        ' can be any string
        saltValue = "s@1tValue"        ' can be any string
        hashAlgorithm = "SHA1"             ' can be "MD5"
        passwordIterations = 2                  ' can be any number
        initVector = "@1B2c3D4e5F6g7H8" ' must be 16 bytes
        keySize = 256                ' can be 192 or 128


        Console.Title = "S!Prisma Server V 3"
        Console.ForegroundColor = ConsoleColor.White

        ' ExecuteParameter must run first; its flag decides below between loading the argument
        ' paths directly and prompting on the console.
        ExecuteParameter()

        If Not boolUsingParams Then
            Dim boolUserLoaded As Boolean = False
            ' Repeats until File.Exists accepts the entered text as a path, printing the prompt
            ' again after each miss.
            While Not boolUserLoaded
                Console.WriteLine("Ziehen sie die Datei 'user.festival' in dieses Fenster und drücken sie Enter")
                Pfad = Console.ReadLine()
                If IO.File.Exists(Pfad) Then
                    ' Loads the whole user file into iniUser; every later lookup and flag change
                    ' works on this in-memory copy.
                    iniUser.LoadFile(Pfad)
                    boolUserLoaded = True
                    Console.Clear()
                    Console.ForegroundColor = ConsoleColor.Green
                    Console.WriteLine("[202] Accepted. Die Userverwaltung verwendet " + Pfad + ".")
                    Console.ForegroundColor = ConsoleColor.White
                    Console.WriteLine()
                Else
                    Console.ForegroundColor = ConsoleColor.Red
                    Console.WriteLine("[404] Not Found. Diese Datei existiert nicht.")
                    Console.ForegroundColor = ConsoleColor.White
                End If
            End While

            Dim boolPermLoaded As Boolean = False
            While Not boolPermLoaded
                Console.WriteLine("Ziehen sie die Datei 'permissions.festival' in dieses Fenster und drücken sie Enter")
                Pfad2 = Console.ReadLine()
                If IO.File.Exists(Pfad2) Then
                    iniPermissions.LoadFile(Pfad2)
                    boolPermLoaded = True
                    Console.Clear()
                    Console.ForegroundColor = ConsoleColor.Green
                    Console.WriteLine("[202] Accepted. Das Rechts-System verwendet " + Pfad2 + ".")
                    Console.ForegroundColor = ConsoleColor.White
                    Console.WriteLine(Nicklist)
                Else
                    Console.ForegroundColor = ConsoleColor.Red
                    Console.WriteLine("[404] Not Found. Diese Datei existiert nicht.")
                    Console.ForegroundColor = ConsoleColor.White
                End If
            End While
        Else
            ' Argument paths are loaded directly, without the existence check that the prompts
            ' apply.
            iniUser.LoadFile(Pfad)
            iniPermissions.LoadFile(Pfad2)
            Console.Clear()
            Console.ForegroundColor = ConsoleColor.Green
            Console.WriteLine("[100] Continue. Die Userverwaltung verwendet " + Pfad + ".")
            Console.ForegroundColor = ConsoleColor.White
            Console.WriteLine()
            Console.ForegroundColor = ConsoleColor.Green
            Console.WriteLine("[100] Continue. Das Rechts-System verwendet " + Pfad2 + ".")
            Console.ForegroundColor = ConsoleColor.White
            Console.WriteLine()
        End If

        ' Each numbers entry maps an ID key to a nick value. Adding key and value in the same pass
        ' keeps Numberlist and Nicklist aligned by index: an entry 0007=Bob puts 0007 and Bob at
        ' the same position.
        For Each pair As INILib.IniFileKeyValuePair In iniUser.Sections("numbers").KeyValues
            Nicklist.Add(pair.Value)
            Numberlist.Add(pair.Key)
        Next

        For Each pair As INILib.IniFileKeyValuePair In iniUser.Sections("color").KeyValues
            Colorlist.Add(pair.Value)
        Next

        Console.Write("S!PrismaServer V 3 (c) Contoso - Status:")
        ' Only the status text depends on network availability; the listener is started either
        ' way.
        If (My.Computer.Network.IsAvailable) Then
            Console.ForegroundColor = ConsoleColor.Green
            Console.WriteLine(" [201] Created")
            Console.ForegroundColor = ConsoleColor.White
        Else
            Console.ForegroundColor = ConsoleColor.Red
            Console.WriteLine(" [500] Internel Error")
            Console.ForegroundColor = ConsoleColor.White
        End If

        ' Must run before the accept loop, since each login calls isAllowed("LST", ...), which
        ' reads Grouplist.
        getAllGroups()

        Console.WriteLine()
        Console.WriteLine("<==== IP ====>")
        Console.ForegroundColor = ConsoleColor.Blue
        ' Prints the first address of the InterNetwork (IPv4) family that the host name resolves
        ' to.
        Console.WriteLine(Dns.GetHostEntry(Dns.GetHostName()).AddressList.ToList().Find(Function(ip) ip.AddressFamily = AddressFamily.InterNetwork).ToString())
        Console.ForegroundColor = ConsoleColor.White
        Console.WriteLine("<============>")
        Console.WriteLine()

        Server = New TcpListener(IPEndPnt)
        ' After Start, incoming connections queue at the listener while the loop below is busy
        ' with a login.
        Server.Start()

        ' The console thread reads server commands at the same time as this accept loop and shares
        ' all module state with it.
        Dim conOut As New Threading.Thread(AddressOf listenToConsole)
        conOut.Start()

        ' Logins are read one at a time on this thread; a client gets its own worker thread only
        ' after its ID and password are checked.
        While (True)
            Client = Server.AcceptTcpClient
            Dim c As New NewConnection
            c.Stream = Client.GetStream
            ' Reader and writer wrap the same network stream: the worker reads through rStream,
            ' while any thread may write through wStream.
            c.rStream = New StreamReader(c.Stream)
            c.wStream = New StreamWriter(c.Stream)

            Try
                ' A client that sends no login line holds up the next logins for 5 seconds at most.
                Client.ReceiveTimeout = 5000
                Dim login As String = c.rStream.ReadLine()

                ' The login line has the form ID:password:version, where a leading V on the ID
                ' marks a vanished login. For example, "V0042:AB-CD:3" gives ID 0042, Vanished
                ' True, password AB-CD and version 3.
                If login.Split(":")(0).StartsWith("V") Then
                    c.ID = login.Split(":")(0).Remove(0, 1)
                    c.Vanished = True
                Else
                    c.ID = login.Split(":")(0)
                End If

                c.Password = login.Split(":")(1)
                c.Version = login.Split(":")(2)
                ' Zero restores an unlimited read timeout, so the worker's later ReadLine waits
                ' for chat lines as long as needed.
                Client.ReceiveTimeout = 0
            Catch
                ' Closed, silent or without a whole login line: only this connection ends.
                Client.Close()
                Continue While
            End Try

            ' An unknown ID gets "/v/dex" below and is closed without reaching the password check.
            If Numberlist.Contains(c.ID) Then
                Dim mySHA As New SHA1CryptoServiceProvider
                ' The stored user-section value is decrypted, turned into bytes with
                ' Encoding.Default (reached through ASCIIEncoding), hashed with SHA1 and formatted
                ' by BitConverter.ToString as uppercase hex pairs joined by hyphens. For example,
                ' bytes 0A FF become "0A-FF"; the client must send its password in exactly that
                ' form.
                If c.Password = BitConverter.ToString(mySHA.ComputeHash(ASCIIEncoding.Default.GetBytes(Module2.RijndaelSimple.Decrypt(iniUser.Sections("user").KeyValues(c.ID).Value, passPhrase, saltValue, hashAlgorithm, passwordIterations, initVector, keySize)))) Then

                    ' Nick, color and prefix are copied into the connection once, so a later $pex
                    ' color change in the file does not reach a user who is already connected.
                    c.Nick = iniUser.Sections("numbers").KeyValues(c.ID).Value
                    c.Color = iniUser.Sections("color").KeyValues(c.ID).Value
                    c.Prefix = iniUser.Sections("prefix").KeyValues(c.ID).Value
                    ' Only the exact value "False" lets the user in normally; "True" or any other
                    ' value takes the banned path below.
                    If iniUser.Sections("bann").KeyValues(c.ID).Value = "False" Then
                        ' The group is read only here, so a $pex group change applies to that user
                        ' from their next login on.
                        c.Group = iniUser.Sections("admin").KeyValues(c.ID).Value

                        SyncLock ConnectionLock
                            ' Because c is added before the join broadcast, the joining client
                            ' also receives its own join line.
                            ConnectionList = New List(Of NewConnection)(ConnectionList) From {c}
                        End SyncLock

                        Console.ForegroundColor = ConsoleColor.Green
                        Console.WriteLine("[201] Created. " & c.Nick & " (ID: " & c.ID & ")")
                        Console.WriteLine("[+] " & c.Nick & " has joined. (ID: " & c.ID & ")")
                        Console.ForegroundColor = ConsoleColor.White

                        ' A vanished login is listed and receives broadcasts, but nobody is told
                        ' that it joined.
                        If Not c.Vanished Then
                            SendToAllClients("WWW" & c.Nick & " ist dem Chat beigetreten. (ID: " & c.ID & ")")
                        Else
                            SendToOneClient(2, c, "[SERVER] You are vanished.")
                        End If

                        ' Type 0 turns this into "/v/success"; the banned path sends the same
                        ' confirmation before its ban notice.
                        SendToOneClient(0, c, "/success")

                        SendToOneClient(2, c, "/w Willkommen bei S!Prisma " & c.Nick)

                        ' Sends "/v/list2/True" or "/v/list2/False", the Boolean from isAllowed
                        ' turned into text, telling the client whether its group has LST.
                        SendToOneClient(0, c, "/list2/" & isAllowed("LST", c.Group))

                        ' The fresh detector is kept only when none regards this nick yet, so a
                        ' reconnecting user whose detector survived keeps its state. SetLast("")
                        ' starts a new detector with an empty previous line.
                        Dim LastDetector As New SpamDetector.Detector(c.Nick)
                        LastDetector.SetLast("")
                        If Not Detectors.Exists(Function(d) d.isRegarding(c.Nick)) Then Detectors.Add(LastDetector)

                        ' ID 0000 receives the whole Protocol backlog. The loop runs over a
                        ' ToArray copy, so entries added during the replay are not sent in this
                        ' pass.
                        If c.ID = "0000" Then
                            For Each s As String In Protocol.ToArray()
                                SendToOneClient(2, c, s)
                            Next
                        End If

                        ' Marks the ID online in memory. getUsers, getAllUser, /who and /list2
                        ' read this flag, and the worker's disconnect path resets it.
                        iniUser.Sections("online").KeyValues(c.ID).Value = "True"

                        ' Any version string other than versions/latest counts as outdated,
                        ' whether it is older or newer.
                        If c.Version <> iniUser.Sections("versions").KeyValues("latest").Value Then

                            ' Until an authorized update§ command has set strUFile, an outdated
                            ' client is only logged and reported to the monitor; after that it is
                            ' sent "update§description§file".
                            If strUFile IsNot String.Empty Then
                                SendToOneClient(2, c, "update§" & strUDesc & "§" & strUFile)

                            Else
                                Console.ForegroundColor = ConsoleColor.Red
                                Console.WriteLine("[505] Version Not Supported. " & c.Nick & " (ID: " & c.ID & ")")
                                Console.WriteLine("[426] Upgrade required.")
                                SendToMonitor(vbNewLine & Now.ToLongTimeString & " >>> DEADBEEF >>> " & c.Nick & " (ID: " & c.ID & ") >>> benutzt eine veraltete Version")
                                Console.ForegroundColor = ConsoleColor.White

                            End If
                        End If
                    Else
                        ' A banned user is still listed and gets a worker so that it can send
                        ' /brequest. Group is not assigned on this path.
                        SyncLock ConnectionLock
                            ConnectionList = New List(Of NewConnection)(ConnectionList) From {c}
                        End SyncLock
                        Console.WriteLine("[423] Locked.")
                        Console.WriteLine("[444] No Response.")
                        Console.WriteLine(c.Nick & " has tried to join. (ID: " & c.ID & ")")
                        ' Report reaches connections whose group has NOT. The client is then told
                        ' "/v/success" followed by "/v/bann".
                        Report(c.Nick & " has tried to join. (ID: " & c.ID & ")")
                        SendToOneClient(0, c, "/success")
                        SendToOneClient(2, c, "/v/bann")
                    End If

                    Try
                        ' Each accepted connection, banned or not, gets one worker running
                        ' listenToConnection with c as its argument, and that worker alone reads
                        ' from c.
                        Dim worker As New Threading.Thread(AddressOf listenToConnection)
                        worker.Start(c)
                    Catch ex As Exception
                        Console.ForegroundColor = ConsoleColor.Red
                        Console.WriteLine("[444] No Response.")
                        Console.WriteLine("[!] Somebody failed to join.")
                        Console.ForegroundColor = ConsoleColor.White
                    End Try
                Else
                    ' Wrong password: the client gets "/v/dex" and the socket is closed; c was
                    ' never added to ConnectionList.
                    SendToOneClient(2, c, "/v/dex")
                    Client.Close()
                End If

            Else
                ' An unknown ID gets the same "/v/dex" refusal as a wrong password, so the client
                ' cannot tell which part failed.
                SendToOneClient(2, c, "/v/dex")
                Client.Close()
            End If

        End While
    End Sub


    ''' <summary>
    ''' Runs on its own thread and handles one console line at a time. Known commands act on
    ''' iniUser, the connections or the process; any other text is broadcast to every client as a
    ''' server message.
    ''' </summary>
    Private Sub listenToConsole()
        While (True)
            Dim ServerIn As String = Console.ReadLine()

            ' /shutdown clears every online and play flag and saves the user file to Pfad. It then
            ' deletes the prismServer folder under the roaming application data folder with its
            ' contents, and End stops the whole process, including every worker.
            If ServerIn = "/shutdown" Then
                For Each pair As INILib.IniFileKeyValuePair In iniUser.Sections("online").KeyValues
                    pair.Value = "False"
                Next

                For Each pair As INILib.IniFileKeyValuePair In iniUser.Sections("play").KeyValues
                    pair.Value = "False"
                Next

                Console.ForegroundColor = ConsoleColor.Green
                Console.WriteLine("[410] Gone.")
                Console.WriteLine("Alle User sind nun offline.")

                iniUser.Save(Pfad)
                Console.WriteLine("Die Userlist2e wurde unter " & Pfad & " gespeichert.")
                Console.ForegroundColor = ConsoleColor.White
                Console.WriteLine()

                IO.Directory.Delete(Environment.GetFolderPath(Environment.SpecialFolder.ApplicationData) + "\prismServer\", True)
                End

            ElseIf ServerIn = "/reload" Then
                ' /reload rebuilds only Colorlist from the in-memory color section; the ID and
                ' nick lists and the groups keep their startup contents.
                Module3.Colorlist.Clear()

                For Each pair As INILib.IniFileKeyValuePair In iniUser.Sections("color").KeyValues
                    Module3.Colorlist.Add(pair.Value)
                Next

            ElseIf ServerIn = "/recover" Then
                ' /recover opens the folder named by
                ' My.Computer.FileSystem.SpecialDirectories.CurrentUserApplicationData through the
                ' shell; it changes no server state.
                System.Diagnostics.Process.Start(My.Computer.FileSystem.SpecialDirectories.CurrentUserApplicationData)
            ElseIf ServerIn = "/setoffline" Then
                ' /setoffline does the same flag reset and save as /shutdown but keeps the server
                ' running. Connected clients stay connected, and their online flags remain False
                ' until they log in again.
                For Each pair As INILib.IniFileKeyValuePair In iniUser.Sections("online").KeyValues
                    pair.Value = "False"
                Next

                For Each pair As INILib.IniFileKeyValuePair In iniUser.Sections("play").KeyValues
                    pair.Value = "False"
                Next

                Console.ForegroundColor = ConsoleColor.Green
                Console.WriteLine("Alle User sind nun offline.")
                iniUser.Save(Pfad)
                Console.WriteLine("Die Userlist2e wurde unter " & Pfad & " gespeichert.")
                Console.ForegroundColor = ConsoleColor.White
                Console.WriteLine()

            ElseIf ServerIn = "/save" Then
                ' /save writes the in-memory user sections, including ban and online flags, back
                ' to Pfad.
                iniUser.Save(Pfad)
                Console.ForegroundColor = ConsoleColor.Green
                Console.WriteLine("Die Userlist2e wurde unter " & Pfad & " gespeichert.")
                Console.ForegroundColor = ConsoleColor.White
                Console.WriteLine()

            ElseIf ServerIn = "/clearroot" Then
                ' After /clearroot, the next /imtheroot from a group that passes isAllowed("***")
                ' can claim the root role.
                strRoot = String.Empty
                Console.WriteLine("Root Cleared")
            ElseIf ServerIn = "/muteall" Then
                ' /muteall sends the raw line /v/mute to each non-banned client; unlike /mute, it
                ' does not notify the mute timers.
                SendToAllClients("/v/mute")
                SendToAllClients("You are muted by the server for maintenance. Please wait 1 Minute.")
            ElseIf ServerIn.StartsWith("/demute|") Then
                ' /demute|nick takes the text after the first pipe as the nick, as in /demute|Bob,
                ' and sends the demute only to connections with that nick.
                Dim Muteuser As String = ServerIn.Split("|")(1)

                For Each c As NewConnection In ConnectionList
                    If c.Nick = Muteuser Then
                        SendToOneClient(2, c, vbNewLine & "/g[§] Demute from Server" & vbNewLine & "/v/demute")
                    End If
                Next
            ElseIf ServerIn = "/demuteall" Then
                SendToAllClients("/v/demute")
                SendToAllClients("You are demuted by the server. Thank you for your patience.")

            ElseIf ServerIn = "/list2" Then
                ' /list2 numbers the online users from 1 in online-section order and sends the
                ' list to all clients. For example, flags 0001=True, 0002=False, 0003=True give
                ' lines [1] and [2] with the nicks of 0001 and 0003.
                SendToAllClients("[?] << USERlist2E START >>")

                Dim int As Integer = 1
                For Each pair As INILib.IniFileKeyValuePair In iniUser.Sections("online").KeyValues
                    If pair.Value = "True" Then
                        SendToAllClients("[" & int & "] " & iniUser.Sections("numbers").KeyValues(pair.Key).Value)
                        int += 1
                    End If
                Next
                SendToAllClients("[?] << USERlist2E ENDE >>")

                int = 1

            ElseIf ServerIn = "/time" Then
                SendToAllClients("[SERVER] Es ist " & Now.ToShortTimeString)
            Else
                ' Any other console text, an empty line included, is broadcast under the server
                ' label and echoed locally in blue.
                SendToAllClients("[SERVER] Broadcast: " & ServerIn)
                Console.ForegroundColor = ConsoleColor.Blue
                Console.WriteLine("[302] Me: " & ServerIn)
                Console.ForegroundColor = ConsoleColor.White
            End If
        End While
    End Sub

    ''' <summary>
    ''' Sends a $pex reply to every connection whose nick is destinationuser, and type picks the
    ''' fields. Info sends user/id, password, group and color; Group sends only the group; Color
    ''' sends only the color.
    ''' </summary>
    Public Sub AnswerPex(destinationuser As String, type As String, user As String, Optional id As String = "", Optional passwort As String = "", Optional group As String = "", Optional color As String = "")
        For Each c As NewConnection In ConnectionList
            If c.Nick = destinationuser Then
                ' The placeholder * passes through unchanged. Any other value is treated as an
                ' encrypted user-section password and is decrypted before it is sent.
                If passwort <> "*" Then
                    passwort = Module2.RijndaelSimple.Decrypt(passwort, passPhrase, saltValue, hashAlgorithm, passwordIterations, initVector, keySize)
                Else

                End If
                Select Case type
                    Case "Info"
                        SendToOneClient(2, c, "$pex info " & user & "/" & id & " " & passwort & " " & group & " " & color)
                    Case "Group"
                        SendToOneClient(2, c, "$pex group " & user & " " & group)
                    Case "Color"
                        SendToOneClient(2, c, "$pex color " & user & " " & color)

                End Select
            End If
        Next

    End Sub

    ''' <summary>
    ''' The two INI documents that every thread reads and changes in memory. As module fields, they
    ''' exist before Main2 loads them, even though they are declared here.
    ''' </summary>
    Dim iniUser As New IniFile
    Dim iniPermissions As New IniFile

    ''' <summary>
    ''' Appends one Usergroup per section of the permission file, named after the section. Main2
    ''' calls it once; a second call would append duplicates that isAllowed never reaches, because
    ''' the first match wins.
    ''' </summary>
    Public Sub getAllGroups()
        For Each group As IniFileSection In iniPermissions.Sections
            Dim Gruppe As New Usergroup(group.SectionName)
            Grouplist.Add(Gruppe)
        Next
    End Sub

    ''' <summary>
    ''' Finds the first group named usergroup and tests its Permission. With *** present, every
    ''' command is allowed unless !command is also present; otherwise the command itself must be
    ''' contained. An unknown group gives False, the Boolean default when the loop ends without
    ''' Return. For example, *** plus !BAN denies BAN but allows KCK.
    ''' </summary>
    Public Function isAllowed(command As String, usergroup As String) As Boolean
        For Each gr As Usergroup In Grouplist
            If gr.Name = usergroup Then
                If gr.Permission.Contains("***") Then
                    If gr.Permission.Contains("!" + command) Then
                        Return False
                    End If
                    Return True
                Else
                    If gr.Permission.Contains(command) Then
                        Return True
                    End If
                    Return False
                End If
            End If
        Next
    End Function

    ''' <summary>
    ''' Sends a notice to each connection whose group has NOT; failed permission checks, join
    ''' attempts by banned users and demute or deban requests all arrive this way.
    ''' </summary>
    Public Sub Report(_Message As String)
        For Each c As NewConnection In ConnectionList
            If isAllowed("NOT", c.Group) Then
                SendToOneClient(2, c, _Message)
            End If
        Next
    End Sub

    ''' <summary>
    ''' Sends to every connection with ID 0000 and also appends the message to Protocol, so a
    ''' monitor that connects later still receives it.
    ''' </summary>
    Public Sub SendToMonitor(_Message As String)
        For Each c As NewConnection In ConnectionList
            If c.ID = "0000" Then
                SendToOneClient(2, c, _Message)
            End If
        Next
        Protocol.Add(_Message)
    End Sub

    ''' <summary>
    ''' Tells each connection whose group has MTR that a user's mute started (/v/newmute/nick) or
    ''' ended (/v/delmute/nick); Type 0 adds the /v prefix.
    ''' </summary>
    Public Sub SendToAllMuteTimers(Mute As Boolean, Muteuser As String)
        For Each c As NewConnection In ConnectionList
            If isAllowed("MTR", c.Group) Then
                Select Case Mute
                    Case False
                        SendToOneClient(0, c, "/delmute/" & Muteuser)
                    Case True
                        SendToOneClient(0, c, "/newmute/" & Muteuser)
                End Select
            End If
        Next
    End Sub

    ''' <summary>
    ''' Worker loop for one connection. It reads a line, drops it if the user is banned unless the
    ''' line is /brequest, passes it through the sender's spam detector and dispatches it by the
    ''' first matching prefix or exact text. The loop ends through the second Catch, which removes
    ''' the connection and cleans up.
    ''' </summary>
    Private Sub listenToConnection(ByVal con As NewConnection)
        While (True)
            Dim clientIn As String = Nothing
            Try
                ' A closed stream makes ReadLine return Nothing. The Replace on the next line then
                ' throws while clientIn is still Nothing, which selects the cleanup Catch.
                clientIn = con.rStream.ReadLine()
                ' sent drops every occurrence of "/bcast " from the line and is used only by the
                ' /bcast handler; for example, "/bcast hi /bcast all" becomes "hi all".
                Dim sent = clientIn.Replace("/bcast ", "")
                ' A banned user stays connected only to ask for the deban (/brequest) and to get /v/debann.
                If iniUser.Sections("bann").KeyValues(con.ID).Value = "True" AndAlso clientIn <> "/brequest" Then Continue While

                ' All handling happens inside the detector that regards this nick, so a line is
                ' dispatched once per matching detector and not at all if none matches. ToArray
                ' iterates a copy of the list as it was at this point.
                For Each d As SpamDetector.Detector In Detectors.ToArray()
                    If d.isRegarding(con.Nick) Then
                        If d.isSpam(clientIn) Then
                            ' The session root is not muted for spam, but its spam line is also
                            ' not dispatched.
                            If con.Nick = strRoot Then

                            Else
                                ' A spam line is not dispatched. The sender gets /v/mute, everyone
                                ' sees the mute broadcast and MTR holders start a mute timer.
                                SendToAllClients("[SERVER] Broadcast: ᴧ₀" & con.Nick & "⁞ wurde wegen Spam gemutet")
                                Console.WriteLine("[421] Too Many.")
                                Console.WriteLine("[SERVER] Broadcast: " & con.Nick & " wurde wegen Spam gemutet")
                                SendToOneClient(2, con, vbNewLine & "/r[!] Don't spam!" & vbNewLine & "/v/mute")
                                SendToAllMuteTimers(True, con.Nick)
                            End If
                        Else
                            ' Game, file, update, state and # lines are not echoed to the console
                            ' here; every other line is printed in yellow before dispatch.
                            If clientIn.Contains("--lrace") OrElse clientIn.Contains("--slf") Then

                            Else
                                If clientIn.Contains("file§") OrElse clientIn.Contains("update§") Then

                                ElseIf Not clientIn.StartsWith("#") Then

                                    If Not clientIn.StartsWith("|state|") Then

                                        Console.ForegroundColor = ConsoleColor.Yellow
                                        Console.WriteLine("[302] " & con.Nick & " : " & clientIn)


                                    End If

                                End If
                            End If

                            Console.ForegroundColor = ConsoleColor.White


                            ' Exact commands and prefixes are tested in this order and the first
                            ' match wins, so a later test never sees a line an earlier one took;
                            ' for example, any line starting with /r goes to the red-text handler.
                            If clientIn = "/closeall" Then ' Alle Fenster schließen

                                ' /closeall from the root sends /close to all clients and reminds
                                ' NOT holders to use /vshow; from anyone else it is only reported.
                                If con.Nick = strRoot Then
                                    SendToAllClients("/close")
                                    Report(vbNewLine & "[SERVER]: Benutzen sie bitte /vshow." & vbNewLine)
                                Else
                                    Report(vbNewLine & "[SERVER]: ᴧ₀" & con.Nick & "⁞ (ID: ᴧ₀" & con.ID & "⁞) wollte alle Fenster schließen." & vbNewLine)
                                End If

                            ElseIf clientIn.StartsWith("file§") Then
                                ' Relays the file line with the sender appended, so Bob's
                                ' "file§a.txt" goes out as "file§a.txt§Bob"; there is no
                                ' permission check.
                                SendToAllClients(clientIn & "§" & con.Nick)

                            ElseIf clientIn = "getAllUser" Then
                                ' Builds two §-joined lists from different sections, each skipping
                                ' empty keys: nicks from the names-section keys and state codes
                                ' from the online section. Nothing here pairs them by user beyond
                                ' their order in the file.
                                Dim Names As New List(Of String)
                                For Each pair As INILib.IniFileKeyValuePair In iniUser.Sections("names").KeyValues
                                    If Not pair.Key = String.Empty Then
                                        Names.Add(pair.Key)
                                    End If
                                Next

                                Dim Online As New List(Of Integer)
                                ' State codes are 1 online, else 2 playing, else 5 banned, else 0.
                                ' The first true test wins, so a user who is both online and
                                ' banned reports 1.
                                For Each pair As INILib.IniFileKeyValuePair In iniUser.Sections("online").KeyValues
                                    If Not pair.Key = String.Empty Then
                                        If pair.Value = "True" Then
                                            Online.Add(1)
                                        ElseIf iniUser.Sections("play").KeyValues(pair.Key).Value = "True" Then
                                            Online.Add(2)
                                        ElseIf iniUser.Sections("bann").KeyValues(pair.Key).Value = "True" Then
                                            Online.Add(5)
                                        Else
                                            Online.Add(0)
                                        End If
                                    End If
                                Next

                                Dim NameString As String = String.Empty

                                For Each s As String In Names
                                    NameString += "§" & s

                                Next

                                ' For example, names Alice and Bob give "setNames§Alice§Bob", and
                                ' an empty section gives just "setNames".
                                SendToOneClient(2, con, "setNames" & NameString)

                                Dim onlineString As String = String.Empty

                                For Each i As Integer In Online
                                    onlineString += "§" & i


                                Next

                                SendToOneClient(2, con, "setStates" & onlineString)


                            ElseIf clientIn.StartsWith("updatedescription§") Then
                                ' Stores the text between the first and second § as the update
                                ' description. A sender without *** is ignored without any reply,
                                ' unlike with update§.
                                If isAllowed("***", con.Group) Then strUDesc = clientIn.Split("§")(1)

                            ElseIf clientIn.StartsWith("update§") Then
                                If Not isAllowed("***", con.Group) Then
                                    SendToOneClient(2, con, "/r[§]: You don't have access to that command.")
                                    Console.ForegroundColor = ConsoleColor.Red
                                    Console.WriteLine("[401] Unauthorized.")
                                    SendToMonitor(vbNewLine & Now.ToLongTimeString & " >>> DEADBEEF >>> " & con.Nick & " (ID: " & con.ID & ") >>> " & clientIn)
                                    Console.ForegroundColor = ConsoleColor.White
                                    Report("[§]: " & con.Nick & " (ID: " & con.ID & ") tried to use update")
                                Else
                                    ' Announces the file and pushes "update§description§file" to
                                    ' every listed connection whose version differs from
                                    ' versions/latest, the sender included if its version differs.
                                    strUFile = clientIn.Split("§")(1)
                                    SendToOneClient(2, con, "updatesuccess")

                                    For Each c As NewConnection In ConnectionList
                                        If c.Version <> iniUser.Sections("versions").KeyValues("latest").Value Then
                                            SendToOneClient(2, c, "update§" & strUDesc & "§" & strUFile)
                                        End If
                                    Next
                                End If


                            ElseIf clientIn.StartsWith("/r") Then
                                ' Each gated command below refuses the same way. The sender gets a
                                ' red no-access line, the console logs 401, the raw line goes to
                                ' the monitor and Protocol, and NOT holders get a report.
                                If Not isAllowed("RED", con.Group) Then
                                    SendToOneClient(2, con, "/r[§]: You don't have access to that command.")
                                    Console.ForegroundColor = ConsoleColor.Red
                                    Console.WriteLine("[401] Unauthorized.")
                                    SendToMonitor(vbNewLine & Now.ToLongTimeString & " >>> DEADBEEF >>> " & con.Nick & " (ID: " & con.ID & ") >>> " & clientIn)
                                    Console.ForegroundColor = ConsoleColor.White
                                    Report("[§]: " & con.Nick & " (ID: " & con.ID & ") tried to use /r")
                                Else
                                    Console.WriteLine(con.Nick & ": " & clientIn)
                                    ' Remove(0, 3) drops "/r ", so "/r hi" is broadcast as hi with
                                    ' nick and time. A bare "/r" is too short, so Remove throws
                                    ' and the first Catch skips the line.
                                    SendToAllClients("/r" & con.Nick & " [" & Now.ToShortTimeString & "]: " & clientIn.Remove(0, 3))
                                End If
                            ElseIf clientIn.StartsWith("/y") Then
                                If Not isAllowed("YEL", con.Group) Then
                                    SendToOneClient(2, con, "/r[§]: You don't have access to that command.")
                                    Console.ForegroundColor = ConsoleColor.Red
                                    Console.WriteLine("[401] Unauthorized.")
                                    SendToMonitor(vbNewLine & Now.ToLongTimeString & " >>> DEADBEEF >>> " & con.Nick & " (ID: " & con.ID & ") >>> " & clientIn)
                                    Console.ForegroundColor = ConsoleColor.White
                                    Report("[§]: " & con.Nick & " (ID: " & con.ID & ") tried to use /y")
                                Else
                                    Console.WriteLine(con.Nick & ": " & clientIn)
                                    ' Same as /r but gated by YEL; Remove(0, 3) drops "/y ".
                                    SendToAllClients("/y" & con.Nick & " [" & Now.ToShortTimeString & "]: " & clientIn.Remove(0, 3))
                                End If
                            ElseIf clientIn.StartsWith("<b>") Then
                                If Not isAllowed("BOL", con.Group) Then
                                    SendToOneClient(2, con, "/r[§]: You don't have access to that command.")
                                    Console.ForegroundColor = ConsoleColor.Red
                                    Console.WriteLine("[401] Unauthorized.")
                                    SendToMonitor(vbNewLine & Now.ToLongTimeString & " >>> DEADBEEF >>> " & con.Nick & " (ID: " & con.ID & ") >>> " & clientIn)
                                    Console.ForegroundColor = ConsoleColor.White
                                    Report("[§]: " & con.Nick & " (ID: " & con.ID & ") tried to use <b>")
                                Else
                                    Console.WriteLine(con.Nick & ": " & clientIn)
                                    ' Drops the four characters "<b> " before broadcasting with
                                    ' nick and time; <i> below works the same way under ITA.
                                    SendToAllClients("<b>" & con.Nick & " [" & Now.ToShortTimeString & "]: " & clientIn.Remove(0, 4))
                                End If
                            ElseIf clientIn.StartsWith("<i>") Then
                                If Not isAllowed("ITA", con.Group) Then
                                    SendToOneClient(2, con, "/r[§]: You don't have access to that command.")
                                    Console.ForegroundColor = ConsoleColor.Red
                                    Console.WriteLine("[401] Unauthorized.")
                                    SendToMonitor(vbNewLine & Now.ToLongTimeString & " >>> DEADBEEF >>> " & con.Nick & " (ID: " & con.ID & ") >>> " & clientIn)
                                    Console.ForegroundColor = ConsoleColor.White
                                    Report("[§]: " & con.Nick & " (ID: " & con.ID & ") tried to use <i>")
                                Else
                                    Console.WriteLine(con.Nick & ": " & clientIn)
                                    SendToAllClients("<i>" & con.Nick & " [" & Now.ToShortTimeString & "]: " & clientIn.Remove(0, 4))
                                End If
                            ElseIf clientIn.StartsWith("/g") Then
                                If Not isAllowed("GRE", con.Group) Then
                                    SendToOneClient(2, con, "/r[§]: You don't have access to that command.")
                                    Console.ForegroundColor = ConsoleColor.Red
                                    Console.WriteLine("[401] Unauthorized.")
                                    SendToMonitor(vbNewLine & Now.ToLongTimeString & " >>> DEADBEEF >>> " & con.Nick & " (ID: " & con.ID & ") >>> " & clientIn)
                                    Console.ForegroundColor = ConsoleColor.White
                                    Report("[§]: " & con.Nick & " (ID: " & con.ID & ") tried to use /g")
                                Else
                                    Console.WriteLine(con.Nick & ": " & clientIn)
                                    ' Same as /r but gated by GRE; Remove(0, 3) drops "/g ".
                                    SendToAllClients("/g" & con.Nick & " [" & Now.ToShortTimeString & "]: " & clientIn.Remove(0, 3))
                                End If
                            ElseIf clientIn.StartsWith("/bcast") Then
                                If Not isAllowed("BCA", con.Group) Then
                                    SendToOneClient(2, con, "/r[§]: You don't have access to that command.")
                                    Console.ForegroundColor = ConsoleColor.Red
                                    Console.WriteLine("[401] Unauthorized.")
                                    SendToMonitor(vbNewLine & Now.ToLongTimeString & " >>> DEADBEEF >>> " & con.Nick & " (ID: " & con.ID & ") >>> " & clientIn)
                                    Console.ForegroundColor = ConsoleColor.White
                                    Report("[§]: " & con.Nick & " (ID: " & con.ID & ") tried to use /bcast")
                                Else
                                    ' Broadcasts sent, the line with every "/bcast " removed,
                                    ' under the server label.
                                    Console.WriteLine("[SERVER] Broadcast: " & sent)
                                    SendToAllClients("[SERVER] Broadcast: " & sent)
                                End If
                            ElseIf clientIn = "/clsall" Then
                                If Not isAllowed("CLS", con.Group) Then
                                    SendToOneClient(2, con, "/r[§]: You don't have access to that command.")
                                    Console.ForegroundColor = ConsoleColor.Red
                                    Console.WriteLine("[401] Unauthorized.")
                                    SendToMonitor(vbNewLine & Now.ToLongTimeString & " >>> DEADBEEF >>> " & con.Nick & " (ID: " & con.ID & ") >>> " & clientIn)
                                    Console.ForegroundColor = ConsoleColor.White
                                    Report("[§]: " & con.Nick & " (ID: " & con.ID & ") tried to use /clsall")
                                Else
                                    ' /clsall sends /cls to every non-banned client.
                                    SendToAllClients("/cls")
                                End If
                            ElseIf clientIn = "/detect" Then
                                If Not isAllowed("DCT", con.Group) Then
                                    SendToOneClient(2, con, "/r[§]: You don't have access to that command.")
                                    Console.ForegroundColor = ConsoleColor.Red
                                    Console.WriteLine("[401] Unauthorized.")
                                    SendToMonitor(vbNewLine & Now.ToLongTimeString & " >>> DEADBEEF >>> " & con.Nick & " (ID: " & con.ID & ") >>> " & clientIn)
                                    Console.ForegroundColor = ConsoleColor.White
                                    Report("[§]: " & con.Nick & " (ID: " & con.ID & ") tried to use /detect")
                                Else
                                    ' Deactivates only the first detector that regards the sender,
                                    ' then stops searching.
                                    For Each s As SpamDetector.Detector In Detectors
                                        If s.isRegarding(con.Nick) Then
                                            s.Deactivate()
                                            SendToOneClient(2, con, "[DETECT] You deactivated your detector.")
                                            Exit For
                                        End If
                                    Next

                                End If
                            ElseIf clientIn = "/?" Then
                                If Not isAllowed("HEL", con.Group) Then
                                    SendToOneClient(2, con, "/r[§]: You don't have access to that command.")
                                    Console.ForegroundColor = ConsoleColor.Red
                                    Console.WriteLine("[401] Unauthorized.")
                                    SendToMonitor(vbNewLine & Now.ToLongTimeString & " >>> DEADBEEF >>> " & con.Nick & " (ID: " & con.ID & ") >>> " & clientIn)
                                    Console.ForegroundColor = ConsoleColor.White
                                    Report("[§]: " & con.Nick & " (ID: " & con.ID & ") tried to use /?")
                                Else
                                    ' The help text goes only to the requester, as a single
                                    ' multi-line write.
                                    SendToOneClient(2, con, vbNewLine & "[?]: /bcast [TEXT]: Schreibt als Server" & vbNewLine & "[?]: /clsall: Löscht den Verlauf" & vbNewLine & "[?]: /closeall: Versteckt alle Clients" & vbNewLine & "[?]: /?: Ruft alle Befehle ab" & vbNewLine & "[?]: /r [TEXT]: Schreibt rot" & vbNewLine & "[?]: /y [TEXT]: Schreibt gelb" & vbNewLine & "[?]: /g [TEXT]: Schreibt grün" & vbNewLine & "[?]: /mute [USER]: Mutet [USER] für 1 Min" & vbNewLine & "[?]: /kick [USER]: Kickt [USER]" & vbNewLine & "[?]: /warn [USER]: Verwarnt [USER]" & vbNewLine & "[?]: \pn: PN" & vbNewLine & "[?] /who: list2et die User die Online sind" & vbNewLine & "[?] <b> [TEXT]: Schreibt Fett" & vbNewLine & "[?] <i> [TEXT]: Schreibt Schräg" & vbNewLine)
                                End If
                            ElseIf clientIn = "/who" Then
                                ' /who needs no permission and sends the numbered online list to
                                ' all clients rather than only to the requester; the output is the
                                ' same as the console /list2.
                                Console.WriteLine("[200] OK.")
                                SendToAllClients("[?] << USERlist2E START >>")

                                Dim int As Integer = 1
                                For Each pair As INILib.IniFileKeyValuePair In iniUser.Sections("online").KeyValues
                                    If pair.Value = "True" Then
                                        SendToAllClients("[" & int & "] " & iniUser.Sections("numbers").KeyValues(pair.Key).Value)
                                        int += 1
                                    End If
                                Next
                                SendToAllClients("[?] << USERlist2E ENDE >>")

                                int = 1

                            ElseIf clientIn = "/imtheroot" Then
                                ' A *** holder becomes session root only while strRoot holds no
                                ' nick. A second claimant is refused, and the current root is told
                                ' who tried.
                                If Not isAllowed("***", con.Group) Then
                                    SendToOneClient(2, con, "/r[§]: You don't have access to that command.")
                                    Console.ForegroundColor = ConsoleColor.Red
                                    Console.WriteLine("[401] Unauthorized.")
                                    SendToMonitor(vbNewLine & Now.ToLongTimeString & " >>> DEADBEEF >>> " & con.Nick & " (ID: " & con.ID & ") >>> " & clientIn)
                                    Console.ForegroundColor = ConsoleColor.White
                                    Report("[§]: " & con.Nick & " (ID: " & con.ID & ") tried to use /imtheroot")
                                ElseIf strRoot = String.Empty Then
                                    Console.WriteLine("[200] OK.")
                                    SendToOneClient(2, con, "[SERVER] You are the session-root!")
                                    strRoot = con.Nick
                                Else
                                    SendToOneClient(2, con, "[SERVER] Session-root already exists!")
                                    For Each c As NewConnection In ConnectionList
                                        If c.Nick = strRoot Then
                                            SendToOneClient(2, c, "[SERVER] " & con.Nick & " tried to became the session-root.")
                                        End If
                                    Next
                                End If
                            ElseIf clientIn.StartsWith("/imabot") Then
                                ' /imabot|name|version|text is split on pipes; for example,
                                ' "/imabot|Bot|1|hi" is broadcast as "!§Bot§1§ [time]: hi". There
                                ' is no permission check, and a line with fewer than four parts
                                ' throws and is skipped.
                                Dim Botname As String = clientIn.Split("|")(1)
                                Dim Botversion As String = clientIn.Split("|")(2)
                                Dim Botmsg As String = clientIn.Split("|")(3)

                                Console.WriteLine(con.Nick & ": " & clientIn)
                                SendToAllClients("!§" & Botname & "§" & Botversion & "§ [" & Now.ToShortTimeString & "]: " & Botmsg)
                            ElseIf clientIn.StartsWith("/lbalken|") Then 'Game Ladebalkenrennen
                                ' Remove(0, 9) drops "/lbalken|", leaving the opponent's nick.
                                Dim Name As String = clientIn.Remove(0, 9)

                                If Name = con.Nick Then
                                    Console.WriteLine("[409] Conflict.")
                                    SendToOneClient(2, con, "/msg|Error|Fehler|Du kannst nicht gegen dich selber spielen!")
                                Else
                                    For Each c As NewConnection In ConnectionList
                                        If c.Nick = Name Then

                                            ' The opponent's ID comes from the names section (nick
                                            ' to ID), and only the opponent's play flag is
                                            ' checked. When that flag is False, both players get
                                            ' //lbalken| with the other's nick and both play flags
                                            ' are set True.
                                            If iniUser.Sections("play").KeyValues(iniUser.Sections("names").KeyValues(Name).Value).Value = "False" Then
                                                SendToOneClient(2, c, "//lbalken|" & con.Nick)
                                                SendToOneClient(2, con, "//lbalken|" & Name)
                                                SendToAllClients("[GAME] ᴧ₀" & con.Nick & "⁞ spielt Ladebalkenrennen gegen ᴧ₀" & Name & "⁞")
                                                iniUser.Sections("play").KeyValues(con.ID).Value = "True"
                                                iniUser.Sections("play").KeyValues(iniUser.Sections("names").KeyValues(Name).Value).Value = "True"
                                            Else
                                                SendToOneClient(2, con, "/msg|Error|Fehler|" & Name & " spielt gerade!")
                                            End If

                                        End If
                                    Next

                                End If
                            ElseIf clientIn = "stoppedplay" Then
                                ' Clears only the sender's own play flag and announces it to all
                                ' clients.
                                iniUser.Sections("play").KeyValues(con.ID).Value = "False"
                                SendToAllClients("[UNGAME] " & con.Nick)
                            ElseIf clientIn.StartsWith("--lrace") Then

                                ' Forwards a race score: "--lrace|Bob|12" sends "--lrace|12" to
                                ' Bob. Assigning non-numeric text to the Integer throws, and the
                                ' line is skipped.
                                Dim Name As String = clientIn.Split("|")(1)

                                Dim Points As Integer

                                Points = clientIn.Split("|")(2)


                                For Each c As NewConnection In ConnectionList
                                    If c.Nick = Name Then
                                        SendToOneClient(2, c, "--lrace|" & Points)
                                    End If
                                Next
                            ElseIf clientIn.StartsWith("--slf|") Then 'Game Stadt-Land-Fluss
                                ' After "--slf|", the first three characters are the game id and
                                ' text starts after the separator at index 3. For example,
                                ' "--slf|A1B|CREATE|3" gives id A1B and text CREATE|3; a command
                                ' shorter than four characters throws and is skipped.
                                Dim slfCommand As String = clientIn.Remove(0, 6)

                                Dim id As String = slfCommand.Remove(3, slfCommand.Length - 3)
                                Dim text As String = slfCommand.Remove(0, 4)

                                If text.StartsWith("CREATE|") Then
                                    ' CREATE|n parses n as the round count, adds a new game and
                                    ' puts its creator in User. A second CREATE with the same id
                                    ' adds another game, and later commands act on both.
                                    Dim r As Integer = Integer.Parse(text.Remove(0, 7))
                                    Dim game As New SLF(con.Nick, id, r)
                                    SLFGames.Add(game)
                                    Console.WriteLine(con.Nick & " created " + game.Identifier)
                                    game.User.Add(con.Nick)
                                ElseIf text = "JOIN" Then
                                    ' JOIN adds the sender to each game with this id that is not
                                    ' running yet and replies with its round count; a game that
                                    ' has started ignores the request.
                                    For Each i As SLF In SLFGames
                                        If i.Identifier = id Then
                                            If Not i.Running Then
                                                i.User.Add(con.Nick)
                                                SendToOneClient(2, con, "--slf|ROUNDS|" + i.Rounds.ToString)
                                                Console.WriteLine(con.Nick & " joined " + i.Identifier)
                                            Else

                                            End If
                                        End If
                                    Next
                                ElseIf text.StartsWith("VAL|") Then 'Insert
                                    For Each i As SLF In SLFGames
                                        If i.Identifier = id Then
                                            ' VAL| hands the rest of the text to SetWord under the
                                            ' sender's nick.
                                            i.SetWord(con.Nick, text.Remove(0, 4))
                                        End If
                                    Next
                                ElseIf text = "CALC" Then
                                    For Each i As SLF In SLFGames
                                        If i.Identifier = id Then
                                            i.SendPoints()
                                        End If
                                    Next
                                ElseIf text.StartsWith("NEXT|") Then

                                    For Each i As SLF In SLFGames
                                        If i.Identifier = id Then
                                            Try
                                                ' NEXT|a|b|c calls SendRound with a and c as
                                                ' integers and b as text; conversion or SendRound
                                                ' errors are printed and the game is kept.
                                                i.SendRound(CInt(text.Split("|")(1)), text.Split("|")(2), CInt(text.Split("|")(3)))
                                            Catch ex As Exception
                                                Console.WriteLine(ex.Message)
                                                If ex.InnerException IsNot Nothing Then
                                                    Console.WriteLine(ex.InnerException.Message)
                                                End If
                                            End Try
                                        End If
                                    Next
                                ElseIf text = "START" Then
                                    ' START marks each game with this id as running, even with a
                                    ' single user, so later JOIN requests are refused. The
                                    ' "--slf|START|§nick§nick" list goes to all clients, and only
                                    ' when more than one user has joined.
                                    For Each i As SLF In SLFGames.Where(Function(g) g.Identifier = id)
                                        i.Running = True
                                        If i.User.Count > 1 Then
                                            Dim usernames As String = String.Empty
                                            For Each s As String In i.User
                                                usernames += "§" & s
                                            Next
                                            Console.WriteLine("--slf|START|" + usernames)
                                            SendToAllClients("--slf|START|" + usernames)
                                        End If
                                    Next
                                End If
                            ElseIf clientIn.StartsWith("$pex") Then
                                ' Remove(0, 5) drops "$pex " before the permission check, so a
                                ' line shorter than five characters throws and is skipped without
                                ' a refusal.
                                Dim pex As String = clientIn.Remove(0, 5)

                                If Not isAllowed("PEX", con.Group) Then
                                    SendToOneClient(2, con, "/r[§]: You don't have access to that command.")
                                    Console.ForegroundColor = ConsoleColor.Red
                                    Console.WriteLine("[401] Unauthorized.")
                                    SendToMonitor(vbNewLine & Now.ToLongTimeString & " >>> DEADBEEF >>> " & con.Nick & " (ID: " & con.ID & ") >>> " & clientIn)
                                    Console.ForegroundColor = ConsoleColor.White
                                    Report("[§]: " & con.Nick & " (ID: " & con.ID & ") tried to use $pex")
                                ElseIf pex.StartsWith("infobyname") Then

                                    ' infobyname looks up the ID for the nick after "infobyname ".
                                    ' The stored password goes to AnswerPex only when the
                                    ' requester's nick is literally root; everyone else gets *.
                                    Dim user As String = pex.Remove(0, 11)
                                    Dim id As String = iniUser.Sections("names").KeyValues(user).Value

                                    If con.Nick = "root" Then
                                        AnswerPex(con.Nick, "Info", user, iniUser.Sections("names").KeyValues(user).Value, iniUser.Sections("user").KeyValues(id).Value, iniUser.Sections("admin").KeyValues(id).Value, iniUser.Sections("color").KeyValues(id).Value)
                                    Else
                                        AnswerPex(con.Nick, "Info", user, iniUser.Sections("names").KeyValues(user).Value, "*", iniUser.Sections("admin").KeyValues(id).Value, iniUser.Sections("color").KeyValues(id).Value)
                                    End If
                                ElseIf pex.StartsWith("infobyid") Then
                                    ' infobyid takes the ID after "infobyid " and returns the same
                                    ' fields, reading the nick from the numbers section.
                                    Dim id As String = pex.Remove(0, 9)

                                    If con.Nick = "root" Then
                                        AnswerPex(con.Nick, "Info", iniUser.Sections("numbers").KeyValues(id).Value, id, iniUser.Sections("user").KeyValues(id).Value, iniUser.Sections("admin").KeyValues(id).Value, iniUser.Sections("color").KeyValues(id).Value)
                                    Else
                                        AnswerPex(con.Nick, "Info", iniUser.Sections("numbers").KeyValues(id).Value, id, "*", iniUser.Sections("admin").KeyValues(id).Value, iniUser.Sections("color").KeyValues(id).Value)
                                    End If
                                ElseIf pex.StartsWith("group") Then
                                    ' group takes "group <id> <name>". ID 0001 cannot be changed,
                                    ' only the session root may change other IDs, and the file is
                                    ' saved at once; other senders get no reply.
                                    Dim id As String = pex.Split(" ")(1)

                                    If Not id = "0001" Then
                                        If con.Nick = strRoot Then
                                            iniUser.Sections("admin").KeyValues(id).Value = pex.Split(" ")(2)
                                            iniUser.Save(Pfad)
                                            AnswerPex(con.Nick, "Group", iniUser.Sections("numbers").KeyValues(id).Value, id, "", iniUser.Sections("admin").KeyValues(id).Value, "")
                                        End If
                                    End If


                                ElseIf pex.StartsWith("color") Then
                                    ' color takes "color <id> <value>" from any PEX holder, saves
                                    ' the file and rebuilds Colorlist; users who are already
                                    ' connected keep the color read at their login.
                                    Dim id As String = pex.Split(" ")(1)

                                    iniUser.Sections("color").KeyValues(id).Value = pex.Split(" ")(2)
                                    iniUser.Save(Pfad)

                                    Colorlist.Clear()

                                    For Each pair As INILib.IniFileKeyValuePair In iniUser.Sections("color").KeyValues
                                        Colorlist.Add(pair.Value)
                                    Next

                                    AnswerPex(con.Nick, "Color", iniUser.Sections("numbers").KeyValues(id).Value, id, "", "", iniUser.Sections("color").KeyValues(id).Value)
                                End If


                            ElseIf clientIn = "/mrequest" Then
                                ' /mrequest and /brequest only notify NOT holders; /brequest is
                                ' the one line a banned user can get past the ban check.
                                Report("[REQUEST]: " & con.Nick & " (ID: " & con.ID & ") asked for demute.")


                            ElseIf clientIn = "/brequest" Then
                                Report("[REQUEST]: " & con.Nick & " (ID: " & con.ID & ") asked for deban.")
                            ElseIf clientIn = "/pex" Then 'Server Anweisung zum Fremddatenbearbeitungsvorgang starten
                                ' /pex answers a PEX holder with openpex and refuses everyone else
                                ' in the usual way.
                                If isAllowed("PEX", con.Group) Then
                                    SendToOneClient(2, con, "openpex")
                                Else
                                    SendToOneClient(2, con, "/r[§]: You don't have access to that command.")
                                    Console.ForegroundColor = ConsoleColor.Red
                                    Console.WriteLine("[401] Unauthorized.")
                                    SendToMonitor(vbNewLine & Now.ToLongTimeString & " >>> DEADBEEF >>> " & con.Nick & " (ID: " & con.ID & ") >>> " & clientIn)
                                    Console.ForegroundColor = ConsoleColor.White
                                    Report("[§]: " & con.Nick & " (ID: " & con.ID & ") tried to use /pex")
                                End If

                            ElseIf clientIn.StartsWith("/msg") Then 'Privat-Nachricht an User -- veraltet
                                If Not isAllowed("MSG", con.Group) Then
                                    SendToOneClient(2, con, "/r[§]: You don't have access to that command.")
                                    Console.ForegroundColor = ConsoleColor.Red
                                    Console.WriteLine("[401] Unauthorized.")
                                    SendToMonitor(vbNewLine & Now.ToLongTimeString & " >>> DEADBEEF >>> " & con.Nick & " (ID: " & con.ID & ") >>> " & clientIn)
                                    Console.ForegroundColor = ConsoleColor.White
                                    Report("[§]: " & con.Nick & " (ID: " & con.ID & ") tried to use /msg")
                                Else
                                    ' /msg|user|icon|title|text is forwarded as
                                    ' /msg|icon|title|text to each connection with that nick; a
                                    ' line with fewer than five parts throws and is skipped.
                                    Dim destinationUser As String = clientIn.Split("|")(1)
                                    Dim destinationIcon As String = clientIn.Split("|")(2)
                                    Dim destinationTitle As String = clientIn.Split("|")(3)
                                    Dim Nachricht As String = clientIn.Split("|")(4)


                                    For Each c As NewConnection In ConnectionList
                                        If c.Nick = destinationUser Then
                                            SendToOneClient(2, c, "/msg|" & destinationIcon & "|" & destinationTitle & "|" & Nachricht)
                                        End If
                                    Next
                                End If

                            ElseIf clientIn.StartsWith("/mute") Then 'Server Anweisung Mute zu starten
                                ' Remove(0, 6) drops "/mute " before the permission check, so a
                                ' bare "/mute" throws and is skipped. The mute happens only for a
                                ' connected target, once per matching connection, and a connected
                                ' root is refused.
                                Dim Muteuser As String = clientIn.Remove(0, 6)
                                If Not isAllowed("MUT", con.Group) Then
                                    SendToOneClient(2, con, "/r[§]: You don't have access to that command.")
                                    Console.ForegroundColor = ConsoleColor.Red
                                    Console.WriteLine("[401] Unauthorized.")
                                    SendToMonitor(vbNewLine & Now.ToLongTimeString & " >>> DEADBEEF >>> " & con.Nick & " (ID: " & con.ID & ") >>> " & clientIn)
                                    Console.ForegroundColor = ConsoleColor.White
                                    Report("[§]: " & con.Nick & " (ID: " & con.ID & ") tried to use /mute")
                                Else
                                    For Each c As NewConnection In ConnectionList
                                        If c.Nick = Muteuser Then
                                            If Muteuser = strRoot Then
                                                Console.WriteLine("[423] Locked.")
                                                SendToOneClient(2, con, "/r[§]: This user could not be muted.")
                                            Else
                                                SendToAllClients("[SERVER] Broadcast: ᴧ₀" & Muteuser & "⁞ wurde für 1 Min gemutet")
                                                Console.WriteLine("[SERVER] Broadcast: " & Muteuser & " wurde für 1 Min gemutet")
                                                SendToOneClient(2, c, "/v/mute")
                                                SendToAllMuteTimers(True, Muteuser)
                                            End If
                                        End If
                                    Next
                                End If

                            ElseIf clientIn.StartsWith("/bann") Then 'Server Anweisung Bann zu starten
                                ' Remove(0, 6) drops "/bann ", and the nick ends at the first
                                ' pipe, so "/bann Bob|spam" bans Bob.
                                Dim Banuser As String = clientIn.Remove(0, 6).Split("|")(0)

                                If Not isAllowed("BAN", con.Group) Then
                                    Console.ForegroundColor = ConsoleColor.Red
                                    Console.WriteLine("[401] Unauthorized.")
                                    SendToMonitor(vbNewLine & Now.ToLongTimeString & " >>> DEADBEEF >>> " & con.Nick & " (ID: " & con.ID & ") >>> " & clientIn)
                                    Console.ForegroundColor = ConsoleColor.White
                                    SendToOneClient(2, con, "/r[§]: You don't have access to that command.")
                                    Report("[§]: " & con.Nick & " (ID: " & con.ID & ") tried to use /bann")
                                Else
                                    ' Naming the root refuses the ban and warns the root which
                                    ' user tried.
                                    If Banuser = strRoot Then
                                        Console.WriteLine("[423] Locked.")
                                        SendToOneClient(2, con, "/r[§]: This user could not be banned.")

                                        For Each c As NewConnection In ConnectionList
                                            If c.Nick = strRoot Then
                                                SendToOneClient(2, c, "[SERVER] " & con.Nick & " tried to bann you.")
                                            End If
                                        Next
                                    Else

                                        ' Targets that are connected get /v/bann; their worker
                                        ' then drops every later line except /brequest.
                                        For Each c As NewConnection In ConnectionList
                                            If c.Nick = Banuser Then
                                                SendToOneClient(2, c, "/v/bann")
                                            End If
                                        Next

                                        SendToAllClients("[SERVER] Broadcast: ᴧ₀" & Banuser & "⁞ wurde gebannt")
                                        Console.WriteLine("[SERVER] Broadcast: " & Banuser & " wurde gebannt")
                                        ' The flag is set through the names section (nick to ID)
                                        ' whether or not the user is connected, and it stays in
                                        ' memory until some save writes the file.
                                        iniUser.Sections("bann").KeyValues(iniUser.Sections("names").KeyValues(Banuser).Value).Value = "True"
                                    End If
                                End If

                            ElseIf clientIn = "|active|" Then
                                ' |active| announces that the sender is back and tells MTR holders
                                ' that its mute timer ended.
                                SendToAllClients("[SERVER] Broadcast: ᴧ₀" & con.Nick & "⁞ ist wieder da.")
                                Console.WriteLine("[SERVER] Broadcast: " & con.Nick & " ist wieder da.")
                                SendToAllMuteTimers(False, con.Nick)

                            ElseIf clientIn.StartsWith("|state|") Then

                                ' Splitting "|state|away" on pipes gives an empty first part, so
                                ' index 2 holds the state; it is broadcast as "#nick#away".
                                SendToAllClients("#" & con.Nick & "#" & clientIn.Split("|")(2))


                            ElseIf clientIn.StartsWith("#") Then 'State-Zeug

                                ' A "#Bob#busy" line sends "#Bob#busy" to Bob and back to the
                                ' sender, always using the target's nick.
                                For Each c As NewConnection In ConnectionList
                                    If c.Nick = clientIn.Split("#")(1) Then
                                        SendToOneClient(2, c, "#" & c.Nick & "#" & clientIn.Split("#")(2))
                                        SendToOneClient(2, con, "#" & c.Nick & "#" & clientIn.Split("#")(2))
                                    End If
                                Next

                            ElseIf clientIn.StartsWith("/kick") Then 'Nutzer Kicken
                                ' Remove(0, 6) drops "/kick ". Connected targets get /v/kick and a
                                ' broadcast, but the server itself does not close their
                                ' connection.
                                Dim Kickuser As String = clientIn.Remove(0, 6)

                                If Not isAllowed("KCK", con.Group) Then
                                    SendToOneClient(2, con, "/r[§]: You don't have access to that command.")
                                    Console.ForegroundColor = ConsoleColor.Red
                                    Console.WriteLine("[401] Unauthorized.")
                                    SendToMonitor(vbNewLine & Now.ToLongTimeString & " >>> DEADBEEF >>> " & con.Nick & " (ID: " & con.ID & ") >>> " & clientIn)
                                    Console.ForegroundColor = ConsoleColor.White
                                    Report("[§]: " & con.Nick & " (ID: " & con.ID & ") tried to use /kick")
                                Else
                                    If Kickuser = strRoot Then
                                        Console.WriteLine("[423] Locked.")
                                        SendToOneClient(2, con, "/r[§]: This user could not be kicked.")

                                        For Each c As NewConnection In ConnectionList
                                            If c.Nick = strRoot Then
                                                SendToOneClient(2, c, "[SERVER] ᴧ₀" & con.Nick & "⁞ tried to kick you.")
                                            End If
                                        Next
                                    Else
                                        For Each c As NewConnection In ConnectionList
                                            If c.Nick = Kickuser Then
                                                SendToAllClients("[SERVER] Broadcast: ᴧ₀" & Kickuser & "⁞ wurde gekickt")
                                                Console.WriteLine("[SERVER] Broadcast: " & Kickuser & " wurde gekickt")
                                                SendToOneClient(2, c, "/v/kick")
                                            End If
                                        Next

                                    End If
                                End If

                            ElseIf clientIn = "/sd" Then
                                ' /sd from the root resets all online and play flags, saves and
                                ' ends the process; from anyone else it is only reported.
                                If con.Nick = strRoot Then
                                    For Each pair As INILib.IniFileKeyValuePair In iniUser.Sections("online").KeyValues
                                        pair.Value = "False"
                                    Next
                                    For Each pair As INILib.IniFileKeyValuePair In iniUser.Sections("play").KeyValues
                                        pair.Value = "False"
                                    Next
                                    iniUser.Save(Pfad)
                                    End
                                Else
                                    Report(vbNewLine & "[SERVER]: ᴧ₀" & con.Nick & "⁞ (ID: ᴧ₀" & con.ID & "⁞) wollte den Server beenden." & vbNewLine)
                                End If

                            ElseIf clientIn.StartsWith("/-tipp") Then
                                ' /-tipp lines, like /vshow below, are relayed to all clients
                                ' without a permission check.
                                SendToAllClients(clientIn)

                            ElseIf clientIn = "/vshow" Then
                                SendToAllClients("/v/show")

                            ElseIf clientIn = "getUsers" Then
                                ' Replies only to the sender with "setUsers" plus §nick for each
                                ' online ID, in online-section order.
                                Dim UserString As String = String.Empty

                                For Each pair As INILib.IniFileKeyValuePair In iniUser.Sections("online").KeyValues
                                    If pair.Value = "True" Then
                                        UserString += "§" & iniUser.Sections("numbers").KeyValues(pair.Key).Value
                                    End If
                                Next

                                Console.WriteLine("[200] OK.")
                                SendToOneClient(2, con, "setUsers" & UserString)

                            ElseIf clientIn.StartsWith("/sudo") Then
                                ' /sudo|user|command is split on pipes. The command runs once per
                                ' connection of that user, so every subcommand below needs the
                                ' target to be connected.
                                Dim sudoCommand As String = clientIn.Split("|")(2)
                                Dim sudoUser As String = clientIn.Split("|")(1)

                                If Not isAllowed("SUD", con.Group) Then
                                    SendToOneClient(2, con, "/r[§]: You don't have access to that command.")
                                    Console.ForegroundColor = ConsoleColor.Red
                                    Console.WriteLine("[401] Unauthorized.")
                                    SendToMonitor(vbNewLine & Now.ToLongTimeString & " >>> DEADBEEF >>> " & con.Nick & " (ID: " & con.ID & ") >>> " & clientIn)
                                    Console.ForegroundColor = ConsoleColor.White
                                    Report("[§]: " & con.Nick & " (ID: " & con.ID & ") tried to use /sudo")
                                Else
                                    For Each c As NewConnection In ConnectionList
                                        If c.Nick = sudoUser Then
                                            If sudoCommand.StartsWith("/bcast") Then
                                                ' Remove(0, 7) drops "/bcast ", and the text is sent
                                                ' only to the target.
                                                Dim bcast As String = sudoCommand.Remove(0, 7)

                                                For Each t As NewConnection In ConnectionList
                                                    If t.Nick = sudoUser Then
                                                        SendToOneClient(2, t, "[SERVER]: " & bcast)

                                                    End If
                                                Next

                                            ElseIf sudoCommand = "/spam" Then
                                                For Each t As NewConnection In ConnectionList
                                                    If t.Nick = sudoUser Then
                                                        ' /spam and /mute differ only in their messages;
                                                        ' both mute the target and notify MTR holders.
                                                        SendToAllClients("[SERVER] Broadcast: " & t.Nick & " wurde wegen Spam gemutet")
                                                        Console.WriteLine("[SERVER] Broadcast: " & t.Nick & " wurde wegen Spam gemutet")
                                                        SendToOneClient(2, t, vbNewLine & "/r[!] Don't spam!" & vbNewLine & "/v/mute")
                                                        SendToAllMuteTimers(True, sudoUser)
                                                    End If
                                                Next
                                            ElseIf sudoCommand = "/mute" Then
                                                For Each t As NewConnection In ConnectionList
                                                    If t.Nick = sudoUser Then
                                                        SendToAllClients("[SERVER] Broadcast: " & t.Nick & " wurde gemutet")
                                                        Console.WriteLine("[SERVER] Broadcast: " & t.Nick & " wurde gemutet")
                                                        SendToOneClient(2, t, vbNewLine & "/r[!] PUNISHMENT [!]" & vbNewLine & "/v/mute")
                                                        SendToAllMuteTimers(True, sudoUser)
                                                    End If
                                                Next
                                            ElseIf sudoCommand = "/demute" Then
                                                For Each t As NewConnection In ConnectionList
                                                    If t.Nick = sudoUser Then
                                                        SendToOneClient(2, t, vbNewLine & "/g[§] Demute from " & con.Nick & vbNewLine & "/v/demute")
                                                    End If
                                                Next
                                            ElseIf sudoCommand = "/debann" Then
                                                For Each t As NewConnection In ConnectionList
                                                    If t.Nick = sudoUser Then
                                                        SendToOneClient(2, t, vbNewLine & "/g[§] Deban from " & con.Nick & vbNewLine & "/v/debann")
                                                    End If
                                                Next
                                                ' The unban broadcast and flag reset sit inside the
                                                ' per-connection loop, so they run once for each
                                                ' connection of the target.
                                                SendToAllClients("[SERVER] Broadcast: " & sudoUser & " wurde entbannt.")
                                                iniUser.Sections("bann").KeyValues(iniUser.Sections("names").KeyValues(sudoUser).Value).Value = "False"
                                            ElseIf sudoCommand = "/kick" Then
                                                For Each t As NewConnection In ConnectionList
                                                    If t.Nick = sudoUser Then
                                                        SendToAllClients("[SERVER] Broadcast: " & sudoUser & " wurde gekickt")
                                                        Console.WriteLine("[SERVER] Broadcast: " & sudoUser & " wurde gekickt")
                                                        SendToOneClient(2, t, "/v/kick")
                                                    End If
                                                Next

                                            ElseIf sudoCommand = "/?" Then
                                                For Each t As NewConnection In ConnectionList
                                                    If t.Nick = sudoUser Then
                                                        SendToOneClient(2, t, vbNewLine & "[SUDO] Command from " & con.Nick)
                                                        SendToOneClient(2, t, vbNewLine & "[SUDO] /debann: Entbannt User" & vbNewLine & "[SUDO] /spam: Mutet User" & vbNewLine & "[SUDO] /bcast: Schreibt dem User als Server" & vbNewLine & "[SUDO] /mute: Wie /spam" & vbNewLine & "[SUDO] /demute: Demutet den User" & vbNewLine & "[SUDO] /?: Zeigt alle SUDO-Commands" & vbNewLine)
                                                    End If
                                                Next
                                            End If

                                        End If
                                    Next
                                End If

                            ElseIf clientIn.StartsWith("/demute") Then 'Nutzer demuten
                                ' /demute|nick tells the connected target to unmute; unlike
                                ' |active|, it does not notify MTR holders.
                                If isAllowed("DMT", con.Group) Then
                                    For Each c As NewConnection In ConnectionList
                                        If c.Nick = clientIn.Split("|")(1) Then
                                            SendToOneClient(2, c, vbNewLine & "/g[§] Demute from " & con.Nick & vbNewLine & "/v/demute")
                                        End If
                                    Next
                                Else
                                    SendToOneClient(2, con, "/r[§]: You don't have access to that command.")
                                    Console.ForegroundColor = ConsoleColor.Red
                                    Console.WriteLine("[401] Unauthorized.")
                                    SendToMonitor(vbNewLine & Now.ToLongTimeString & " >>> DEADBEEF >>> " & con.Nick & " (ID: " & con.ID & ") >>> " & clientIn)
                                    Console.ForegroundColor = ConsoleColor.White
                                    Report("[§]: " & con.Nick & " (ID: " & con.ID & ") tried to use /demute")
                                End If
                            ElseIf clientIn.StartsWith("/debann") Then 'Server Anweisung Debann zu starten
                                ' /debann|nick notifies the target if connected, broadcasts the
                                ' unban and clears the flag through the names section, even for an
                                ' offline user.
                                If isAllowed("DBN", con.Group) Then
                                    For Each c As NewConnection In ConnectionList
                                        If c.Nick = clientIn.Split("|")(1) Then
                                            SendToOneClient(2, c, vbNewLine & "/g[§] Deban from " & con.Nick & vbNewLine & "/v/debann")
                                        End If
                                    Next
                                    SendToAllClients("[SERVER] Broadcast: ᴧ₀" & clientIn.Split("|")(1) & "⁞ wurde entbannt.")
                                    iniUser.Sections("bann").KeyValues(iniUser.Sections("names").KeyValues(clientIn.Split("|")(1)).Value).Value = "False"
                                Else
                                    SendToOneClient(2, con, "/r[§]: You don't have access to that command.")
                                    Console.ForegroundColor = ConsoleColor.Red
                                    Console.WriteLine("[401] Unauthorized.")
                                    SendToMonitor(vbNewLine & Now.ToLongTimeString & " >>> DEADBEEF >>> " & con.Nick & " (ID: " & con.ID & ") >>> " & clientIn)
                                    Console.ForegroundColor = ConsoleColor.White
                                    Report("[§]: " & con.Nick & " (ID: " & con.ID & ") tried to use /debann")
                                End If
                            ElseIf clientIn.StartsWith("/flash|") Then
                                ' /flash|nick|text sends /flash|text to the target, with no
                                ' permission check.
                                Dim tar As String = clientIn.Split("|")(1)
                                Dim msg As String = clientIn.Split("|")(2)

                                For Each User As NewConnection In ConnectionList
                                    If User.Nick = tar Then
                                        SendToOneClient(2, User, "/flash|" + msg)
                                    End If
                                Next
                            ElseIf clientIn.StartsWith("/mq|") Then
                                ' /mq| lines are broadcast with every %Me replaced by the sender's
                                ' nick.
                                SendToAllClients(clientIn.Replace("%Me", con.Nick))
                            ElseIf clientIn.StartsWith("@") Then
                                ' A private message has the form "@|target|text". The target gets
                                ' /pn|sender| with the time and text, and the sender gets an
                                ' /apnsend echo only when the target is connected.
                                Dim text As String = clientIn.Split("|")(2)
                                Dim tar As String = clientIn.Split("|")(1)

                                For Each User As NewConnection In ConnectionList
                                    If User.Nick = tar Then
                                        SendToOneClient(2, User, "/pn|" + con.Nick + "| " + "[" & Now.ToShortTimeString & "]: " + text)
                                        SendToOneClient(2, con, "/apnsend|" + tar + "| " + "[" & Now.ToShortTimeString & "]: " + text)
                                    End If
                                Next
                            ElseIf clientIn.StartsWith("/ipn ") Then
                                ' clientIn itself is shortened here, so "/ipn |Bob|hi" becomes
                                ' "|Bob|hi", giving target Bob and text hi; SetLast below then
                                ' records the shortened line.
                                clientIn = clientIn.Remove(0, 5)
                                Dim text As String = clientIn.Split("|")(2)
                                Dim tar As String = clientIn.Split("|")(1)
                                For Each User As NewConnection In ConnectionList
                                    If User.Nick = tar Then
                                        SendToOneClient(2, User, "/ipn |" + con.Nick + "| " + "[" & Now.ToShortTimeString & "]: " + text)
                                        SendToOneClient(2, con, "/apnsend|" + tar + "| " + "[" & Now.ToShortTimeString & "]: " + text)
                                    End If
                                Next
                            ElseIf clientIn.StartsWith("/i ") Then
                                Console.WriteLine("[IMPORTANT] " & con.Nick & ": " & clientIn)
                                ' /i lines drop "/i " and are broadcast as important messages with
                                ' the color and prefix read at login.
                                SendToAllClients("/i !§" & con.Color & "§" & con.Prefix & "§ [" & Now.ToShortTimeString & "]: " & clientIn.Remove(0, 3))
                            Else
                                Console.WriteLine(con.Nick & ": " & clientIn)
                                ' Plain chat goes out as "!§color§prefix§text", with each <T> in
                                ' the prefix replaced by the current short time.
                                SendToAllClients("!§" & con.Color & "§" & con.Prefix.Replace("<T>", Now.ToShortTimeString) & "§" & clientIn)
                            End If
                        End If

                        ' Runs after either the spam branch or the dispatch branch; when a handler
                        ' throws, this call is skipped and that line is not recorded.
                        d.SetLast(clientIn)
                    End If

                Next
            Catch When clientIn IsNot Nothing
                ' A line was read, so the connection is alive: a command with missing or unknown parts is skipped.
            Catch
                ' Reached when the read fails or returns Nothing. The connection leaves the shared
                ' list, users are told, the online flag is reset in memory and the stream is
                ' closed.
                SyncLock ConnectionLock
                    ConnectionList = ConnectionList.Where(Function(x) x IsNot con).ToList()
                End SyncLock
                Console.ForegroundColor = ConsoleColor.Red
                Console.WriteLine("[410] Gone.")
                Console.WriteLine("[<] " & con.Nick & " has left.")
                Console.ForegroundColor = ConsoleColor.White
                SendToAllClients("[<] ᴧ₀" & con.Nick & "⁞ hat den Chat verlassen.")
                iniUser.Sections("online").KeyValues(con.ID).Value = "False"
                con.Stream.Close()

                ' Detectors of users without CMC are dropped, so those users get a fresh detector
                ' at their next login.
                If Not isAllowed("CMC", con.Group) Then
                    For Each d As SpamDetector.Detector In Detectors.ToArray()
                        If d.isRegarding(con.Nick) Then
                            Detectors.Remove(d)
                            Exit For
                        End If
                    Next
                End If
                ' Leaves the loop, which ends this worker thread.
                Exit While
            End Try
        End While
    End Sub
End Module
