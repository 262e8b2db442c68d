Imports INILib
Imports System.IO
Imports System.Security.Cryptography
Imports System.Text
Module Module1
    ''' <summary>
    ''' Holds only the socket accepted most recently. The accept loop reassigns it on every pass, so
    ''' nothing outside the current pass may assume it belongs to a given user. Each user's traffic
    ''' runs through the streams stored on that user's NewConnection.
    ''' </summary>
    Private Client As New Net.Sockets.TcpClient
    Private Server As Net.Sockets.TcpListener
    ''' <summary>
    ''' The listener binds to every local IPv4 interface on port 41100. It is created from this
    ''' endpoint only after both INI files are loaded and the lists and groups are filled, so no
    ''' client can reach the login code before the user data exists.
    ''' </summary>
    Private IPEndPnt As New Net.IPEndPoint(Net.IPAddress.Any, 41100)

    ' Replaced under ConnectionLock, never changed in place, so a loop on another thread keeps its own list.
    Private ConnectionList As New List(Of NewConnection)
    ''' <summary>
    ''' This lock guards only the replacement of ConnectionList: the join branches in Main add to it
    ''' and the disconnect path in listenToConnection removes from it. Every reader loops over
    ''' whatever list reference it fetched, without taking the lock. That works because a published
    ''' list object is never modified afterwards.
    ''' </summary>
    Private ConnectionLock As New Object

    'Beschreibende Listen sind für den Chat. Die Anderen Listen sind für User-DB
    Public Numberlist, Nicklist, Colorlist, Prefixlist As New List(Of String)
    ''' <summary>
    ''' Every message passed to SendToMonitor is appended here, and nothing in this module removes
    ''' entries. The whole list is replayed in order to the "0000" account at each of its logins, so
    ''' that account also sees events from while it was offline.
    ''' </summary>
    Private Protocol As New List(Of String)
    'Speichert Alle SLF
    Private SLFGames As New List(Of SLF)
    ''' <summary>
    ''' Holds at most one detector per nick, because a login adds one only when none exists for that
    ''' nick. A disconnect removes it unless the user's group has CMC, so for those groups the
    ''' detector and its state survive reconnects. Other threads change this list, so loops always
    ''' go through a ToArray copy.
    ''' </summary>
    Private Detectors As New List(Of SpamDetector.Detector)

    ''' <summary>
    ''' Pfad is the user INI path and Pfad2 the permissions INI path. They come from the command
    ''' line or from the console prompts. Every iniUser.Save in this module writes back to Pfad.
    ''' </summary>
    Public Pfad, Pfad2 As String

    ''' <summary>
    ''' ExecuteParameter sets this to True when both file paths came from the command line. Main
    ''' then skips the interactive prompts and loads the files directly.
    ''' </summary>
    Private boolUsingParams As Boolean

    ''' <summary>
    ''' Holds the nick of the session root. It stays empty until a user whose group has "***" sends
    ''' /imtheroot, and only the console command /clearroot empties it again. The root's spam lines
    ''' are never muted. Other users cannot mute, ban or kick the root. Only the root may use
    ''' /closeall, /sd and $pex group.
    ''' </summary>
    Private strRoot As String

    ''' <summary>
    ''' These six values are passed unchanged to Module2.RijndaelSimple.Decrypt, both when a login
    ''' password is checked and in AnswerPex. Main sets them before anything else. They must match
    ''' the values the stored "user" entries were encrypted with, or every login fails the
    ''' comparison.
    ''' </summary>
    Private passPhrase As String
    Private saltValue As String
    Private hashAlgorithm As String
    Private passwordIterations As Integer
    Private initVector As String
    Private keySize As Integer

    ''' <summary>
    ''' Main runs in a fixed order: set the decryption parameters, read the command-line arguments,
    ''' load both INI files, fill the lists and groups, print the IPv4 address, start the listener
    ''' and the console thread, then accept clients forever on this thread. Each login is read and
    ''' checked here, one at a time. A per-connection thread starts only once a connection has been
    ''' accepted into ConnectionList.
    ''' </summary>
    Sub Main()
        ' Festlegung der Passphrase, welche für die Verschlüsselung genutzt wird.
        ' Der gleiche Wert muss vom Client ebenfalls verwendet werden!
        passPhrase = "YOUR_PASSPHRASE"

        ' Dieser Wert, sollte wie auch die Passphrase, übereinstimmen.
        saltValue = "YOUR_SALT_VALUE"

        ' Einstellen des Hash-Algorithmus der oben genutzten Passphrase.
        hashAlgorithm = "SHA1"

        ' Anzahl der zu durchlaufenen Iterationen der obrigen Passphrase.
        passwordIterations = 2

        ' Der Initialisierungsvektor kann einen beliebigen Wert enthalten,
        ' muss jedoch 16-Zeichen lang sein.
        initVector = "YOUR_16_CHAR_IV_"

        ' Einstellen der Größe des Shlüssels, er kann auf 128, 192 oder
        ' 256 gesetzt werden.
        keySize = 256

        'DÄ Server!
        Console.Title = "S!Prisma Server V 3"
        Console.ForegroundColor = ConsoleColor.White

        ' This must run before the branch below, because it decides boolUsingParams and fills Pfad
        ' and Pfad2. When the arguments are missing or incomplete, the flag stays False and the
        ' prompts ask for both files.
        ExecuteParameter()

        If boolUsingParams = False Then
            Dim bool As Boolean = False
            While bool = False
                Console.WriteLine("Ziehen sie die Datei 'user.nordlicht' in dieses Fenster und drücken sie Enter")
                ' Double quotes are removed so that a path given in quotes still matches
                ' File.Exists. The loop repeats the prompt until a path that exists is entered,
                ' and only then loads the user file.
                Pfad = Console.ReadLine.Replace("""", "")
                If File.Exists(Pfad) = True Then
                    iniUser.LoadFile(Pfad)
                    bool = True
                    Console.Clear()
                    Console.ForegroundColor = ConsoleColor.Green
                    Console.WriteLine("[202] Accepted. Die Userverwaltung verwendet " & Pfad & ".")
                    Console.ForegroundColor = ConsoleColor.White
                    Console.WriteLine()
                Else
                    Console.ForegroundColor = ConsoleColor.Red
                    Console.WriteLine("[404] Not Found. Diese Datei existiert nicht.")
                    Console.ForegroundColor = ConsoleColor.White
                End If
            End While

            Dim bool2 As Boolean = False
            While bool2 = False
                Console.WriteLine("Ziehen sie die Datei 'permissions.nordlicht' in dieses Fenster und drücken sie Enter")
                Pfad2 = Console.ReadLine.Replace("""", "")
                If File.Exists(Pfad2) = True Then
                    iniPermissions.LoadFile(Pfad2)
                    bool2 = True
                    Console.Clear()
                    Console.ForegroundColor = ConsoleColor.Green
                    Console.WriteLine("[202] Accepted. Das Rechts-System verwendet " & Pfad2 & ".")
                    Console.ForegroundColor = ConsoleColor.White
                    Console.WriteLine()
                Else
                    Console.ForegroundColor = ConsoleColor.Red
                    Console.WriteLine("[404] Not Found. Diese Datei existiert nicht.")
                    Console.ForegroundColor = ConsoleColor.White
                End If
            End While
        Else
            ' On the argument path, neither file goes through a File.Exists check before loading,
            ' unlike the prompts above. The "[100] Continue" lines then report the paths taken
            ' from the command line.
            iniUser.LoadFile(Pfad)
            iniPermissions.LoadFile(Pfad2)
            Console.Clear()

            Console.ForegroundColor = ConsoleColor.Green
            Console.WriteLine("[100] Continue. Die Userverwaltung verwendet " & Pfad & ".")
            Console.ForegroundColor = ConsoleColor.White
            Console.WriteLine()
            Console.ForegroundColor = ConsoleColor.Green
            Console.WriteLine("[100] Continue. Das Rechts-System verwendet " & Pfad2 & ".")
            Console.ForegroundColor = ConsoleColor.White
            Console.WriteLine()
        End If

        'Loadlist
        For Each sec As IniFileKeyValuePair In iniUser.Sections.Item("numbers").KeyValues
            Nicklist.Add(sec.Value)
            Numberlist.Add(sec.Key)
        Next
        For Each sec As IniFileKeyValuePair In iniUser.Sections.Item("color").KeyValues
            Colorlist.Add(sec.Value)
        Next

        Console.Write("S!PrismaServer V 3 (c) NORDLICHT - Status:")
        If My.Computer.Network.IsAvailable = True Then
            Console.ForegroundColor = ConsoleColor.Green
            Console.WriteLine(" [201] Running. Connected.")
            Console.ForegroundColor = ConsoleColor.White
        Else
            Console.ForegroundColor = ConsoleColor.Green
            Console.Write(" [500] Running. ")
            Console.ForegroundColor = ConsoleColor.Red
            Console.WriteLine("Not Connected.")
            Console.ForegroundColor = ConsoleColor.White
        End If

        ' This must follow iniPermissions.LoadFile, because isAllowed searches only Grouplist.
        ' Before this call every permission check returns False.
        getAllGroups()

        Console.WriteLine()
        Console.WriteLine("<==== IP ====>")
        Console.ForegroundColor = ConsoleColor.Blue
        'Holt sich die IP--------------------------------------------------------------------------------------------------------------------------------
        Console.WriteLine(System.Net.Dns.GetHostEntry(System.Net.Dns.GetHostName).AddressList.ToList.Find(Function(ip) ip.AddressFamily = Net.Sockets.AddressFamily.InterNetwork).ToString)
        'holt sich die IP--------------------------------------------------------------------------------------------------------------------------------
        Console.ForegroundColor = ConsoleColor.White
        Console.WriteLine("<============>")
        Console.WriteLine()

        ' The listener starts only here, after all startup data is loaded. Connections attempted
        ' earlier are refused by the operating system, not queued.
        Server = New Net.Sockets.TcpListener(IPEndPnt)
        Server.Start()

        ' The console thread reads operator commands while this thread keeps accepting. Both
        ' threads share the module state, and either one can end the whole process with End.
        Dim BroadthreadC As New Threading.Thread(AddressOf listenToConsole)
        BroadthreadC.Start()
        Do
            ' AcceptTcpClient blocks until a client connects. Everything up to the per-connection
            ' thread runs on this one thread, so a slow login delays every later one.
            Client = Server.AcceptTcpClient

            Dim newConnection As New NewConnection
            newConnection.Stream = Client.GetStream()
            newConnection.rStream = New StreamReader(newConnection.Stream)
            newConnection.wStream = New StreamWriter(newConnection.Stream)
            Try
                ' A client that sends no login line holds up the next logins for 5 seconds at most.
                Client.ReceiveTimeout = 5000
                ' The first line must have the form "ID:password:version". For example,
                ' "V0042:<hash>:3" gives ID "0042", Vanished True and version "3". If the line has
                ' fewer than three fields, or the stream ends, Split or indexing throws and the
                ' catch below closes the socket.
                Dim Data As String = newConnection.rStream.ReadLine() 'Frag ihn

                'Überprüfe, ob es sich um nen Vanished User handelt
                If Data.Split(":"c)(0).StartsWith("V") = True Then
                    newConnection.ID = Data.Split(":"c)(0).Remove(0, 1)
                    newConnection.Vanished = True
                Else
                    newConnection.ID = Data.Split(":"c)(0)
                End If

                newConnection.Password = Data.Split(":"c)(1)
                newConnection.Version = Data.Split(":"c)(2)
                ' Setting the timeout to 0 makes later reads wait without limit. The
                ' per-connection thread's ReadLine then blocks until the client sends something or
                ' the connection closes.
                Client.ReceiveTimeout = 0
            Catch ex As Exception
                ' Closed, silent or without a whole login line: only this connection ends.
                Client.Close()
                Continue Do
            End Try

            ' An ID not in the startup snapshot gets "/v/dex" sent as a raw line, and its socket
            ' is closed, without any console output.
            If Numberlist.Contains(newConnection.ID) = True Then

                ' The stored "user" value is decrypted, its characters are turned into
                ' Encoding.Default bytes, and those bytes are hashed with SHA-1.
                ' BitConverter.ToString writes the 20 hash bytes as uppercase hex pairs joined by
                ' hyphens, for example 0x0A,0xFF become "0A-FF". That gives 20×2+19 = 59
                ' characters, which the client must send exactly, because the comparison is case
                ' sensitive.
                Dim sha1 As SHA1CryptoServiceProvider = New SHA1CryptoServiceProvider

                If newConnection.Password = BitConverter.ToString(sha1.ComputeHash(Encoding.Default.GetBytes(Module2.RijndaelSimple.Decrypt(iniUser.Sections.Item("user").KeyValues(newConnection.ID).Value, passPhrase, saltValue, hashAlgorithm, passwordIterations, initVector, keySize)))) Then

                    'Ermittelt den Usernamen des Users
                    newConnection.Nick = iniUser.Sections.Item("numbers").KeyValues(newConnection.ID).Value

                    ' Color and prefix are copied onto the connection once, at login. $pex color
                    ' later changes only the file and Colorlist, and /prefix changes only this
                    ' live object. Each one therefore affects the other side only after a
                    ' reconnect.
                    newConnection.Color = iniUser.Sections.Item("color").KeyValues(newConnection.ID).Value
                    newConnection.Prefix = iniUser.Sections.Item("prefix").KeyValues(newConnection.ID).Value
                    ' A fresh detector is built on every login, but it is added only when no
                    ' detector exists for this nick. A detector kept from an earlier session
                    ' therefore keeps its state, and the new one is dropped.
                    Dim NDetect As New SpamDetector.Detector(newConnection.Nick)
                    NDetect.SetLast("")

                    If Not Detectors.Exists(Function(d) d.isRegarding(newConnection.Nick)) Then Detectors.Add(NDetect)

                    'Prüft die Existenz von Bannflags
                    If iniUser.Sections.Item("bann").KeyValues(newConnection.ID).Value = "False" Then
                        newConnection.Group = iniUser.Sections.Item("admin").KeyValues(newConnection.ID).Value

                        SyncLock ConnectionLock
                            ' Copy-on-write: a new list is built from the old entries plus this
                            ' connection and then published. Threads still looping over the old
                            ' list are not disturbed.
                            ConnectionList = New List(Of NewConnection)(ConnectionList) From {newConnection}
                        End SyncLock
                        Console.ForegroundColor = ConsoleColor.Green
                        Console.WriteLine("[201] Created. " & newConnection.Nick & " (ID: " & newConnection.ID & ")")
                        Console.WriteLine("[+] " & newConnection.Nick & " has joined. (ID: " & newConnection.ID & ")")
                        Console.ForegroundColor = ConsoleColor.White
                        ' The join broadcast goes out after the connection is already in the list,
                        ' so the joining user receives its own join line. Vanished users are not
                        ' announced, and only they are told that they are vanished.
                        If newConnection.Vanished = False Then
                            SendToAllClients("WWW" & newConnection.Nick & " ist dem Chat beigetreten. (ID: " & newConnection.ID & ")")
                        Else
                            SendToOneClient(2, newConnection, "[SERVER] You are vanished.")
                        End If
                        ' Type 0 adds "/v", so the client receives "/v/success". This tells the
                        ' client the login passed, whether or not the account is banned.
                        SendToOneClient(0, newConnection, "/success")
                        SendToOneClient(2, newConnection, "/w Willkommen bei S!Prisma " & newConnection.Nick)

                        ' Joining a Boolean into the string gives "True" or "False", so the client
                        ' receives "/v/list/True" when its group has LST, and "/v/list/False"
                        ' otherwise.
                        SendToOneClient(0, newConnection, "/list/" & isAllowed("LST", newConnection.Group))

                        ' The "0000" account also receives every SendToMonitor message. The replay
                        ' goes through a ToArray copy because other threads may append to Protocol
                        ' meanwhile.
                        If newConnection.ID = "0000" Then
                            For Each msg As String In Protocol.ToArray()
                                SendToOneClient(2, newConnection, msg)
                            Next
                        End If

                        ' This online flag changes only in memory. It reaches the file only when
                        ' some later path calls iniUser.Save, such as /save, /setoffline,
                        ' /shutdown, /sd, $pex group or $pex color.
                        iniUser.Sections.Item("online").KeyValues(newConnection.ID).Value = "True"

                        ' The version string must equal "versions"/"latest" exactly. If an update
                        ' file has been announced, the client gets an "update§description§file"
                        ' offer. Otherwise the mismatch is only logged to the console and the
                        ' monitor.
                        If newConnection.Version <> iniUser.Sections.Item("versions").KeyValues("latest").Value Then
                            If strUFile IsNot String.Empty Then
                                SendToOneClient(2, newConnection, "update§" & strUDesc & "§" & strUFile)
                            Else
                                Console.ForegroundColor = ConsoleColor.Red
                                Console.WriteLine("[505] Version Not Supported. " & newConnection.Nick & " (ID: " & newConnection.ID & ")")
                                Console.WriteLine("[426] Upgrade required.")
                                SendToMonitor(vbNewLine & Now.ToLongTimeString & " >>> DEADBEEF >>> " & newConnection.Nick & " (ID: " & newConnection.ID & ") >>> benutzt eine veraltete Version")
                                Console.ForegroundColor = ConsoleColor.White
                            End If
                        End If
                    Else
                        ' A banned user is still added to the list and gets a reading thread.
                        ' SendToAllClients skips it, and listenToConnection ignores its lines
                        ' except /brequest. It can therefore ask for a deban and receive
                        ' "/v/debann".
                        SyncLock ConnectionLock
                            ConnectionList = New List(Of NewConnection)(ConnectionList) From {newConnection}
                        End SyncLock
                        Console.WriteLine("[423] Locked.")
                        Console.WriteLine("[444] No Response.")
                        Console.WriteLine(newConnection.Nick & " has tried to join. (ID: " & newConnection.ID & ")")
                        Report(newConnection.Nick & " has tried to join. (ID: " & newConnection.ID & ")")
                        SendToOneClient(0, newConnection, "/success")
                        SendToOneClient(2, newConnection, "/v/bann")
                    End If

                    ' The catch covers only a failure to create or start the thread. Read errors
                    ' are handled inside listenToConnection, which also removes the connection
                    ' from the list.
                    Try
                        Dim threadC As New Threading.Thread(AddressOf listenToConnection)
                        threadC.Start(newConnection)
                    Catch ex As Exception
                        Console.ForegroundColor = ConsoleColor.Red
                        Console.WriteLine("[444] No Response.")
                        Console.WriteLine("[!] Somebody failed to join.")
                        Console.ForegroundColor = ConsoleColor.White
                    End Try
                Else
                    ' A wrong password gets the same "/v/dex" reply as an unknown ID, so the
                    ' client cannot tell the two cases apart.
                    SendToOneClient(2, newConnection, "/v/dex")
                    Client.Close()
                End If
            Else
                SendToOneClient(2, newConnection, "/v/dex")
                Client.Close()
            End If
        Loop While True
    End Sub

    ''' <summary>
    ''' Reads operator lines forever. A line is handled as a command only on an exact match or a
    ''' listed prefix. Every other line is broadcast to all non-banned clients as server text and
    ''' echoed to the console.
    ''' </summary>
    Private Sub listenToConsole()
        Do
            Dim BroadCast As String = Console.ReadLine
            If BroadCast = "/shutdown" Then
                ' /shutdown clears every online and play flag, saves the user file, deletes this
                ' program's application-data folder, and then ends the process with End. That also
                ' stops every connection thread without any leave messages.
                For Each sec As IniFileKeyValuePair In iniUser.Sections.Item("online").KeyValues
                    sec.Value = "False"
                Next
                For Each sec As IniFileKeyValuePair In iniUser.Sections.Item("play").KeyValues
                    sec.Value = "False"
                Next
                Console.ForegroundColor = ConsoleColor.Green
                Console.WriteLine("[410] Gone.")
                Console.WriteLine("Alle User sind nun offline.")
                iniUser.Save(Pfad)
                Console.WriteLine("Die Userliste wurde unter " & Pfad & " gespeichert.")
                Console.ForegroundColor = ConsoleColor.White
                Console.WriteLine()
                ' The folder is deleted recursively under the roaming ApplicationData path. This
                ' happens only after the save above has finished.
                Dim AppFolder As String = Path.Combine(Environment.GetFolderPath(Environment.SpecialFolder.ApplicationData), "prismServer")
                If Directory.Exists(AppFolder) Then Directory.Delete(AppFolder, True)
                End
            ElseIf BroadCast = "/reload" Then
                ' /reload rebuilds only Colorlist from the loaded user file. Numberlist, Nicklist
                ' and the colors of connected users stay as they were.
                Colorlist.Clear()
                For Each sec As IniFileKeyValuePair In iniUser.Sections.Item("color").KeyValues
                    Colorlist.Add(sec.Value)
                Next
            ElseIf BroadCast = "/recover" Then
                ' Opens the current user's application-data folder with the shell, so the operator
                ' can look at what the server stores there.
                Diagnostics.Process.Start(My.Computer.FileSystem.SpecialDirectories.CurrentUserApplicationData)
            ElseIf BroadCast = "/setoffline" Then

                ' Same reset and save as /shutdown, but the server keeps running. Connected users
                ' lose their online flags until they reconnect.
                For Each sec As IniFileKeyValuePair In iniUser.Sections.Item("online").KeyValues
                    sec.Value = "False"
                Next
                For Each sec As IniFileKeyValuePair In iniUser.Sections.Item("play").KeyValues
                    sec.Value = "False"
                Next
                Console.ForegroundColor = ConsoleColor.Green
                Console.WriteLine("Alle User sind nun offline.")
                iniUser.Save(Pfad)
                Console.WriteLine("Die Userliste wurde unter " & Pfad & " gespeichert.")
                Console.ForegroundColor = ConsoleColor.White
                Console.WriteLine()
            ElseIf BroadCast = "/save" Then
                iniUser.Save(Pfad)
                Console.ForegroundColor = ConsoleColor.Green
                Console.WriteLine("Die Userliste wurde unter " & Pfad & " gespeichert.")
                Console.ForegroundColor = ConsoleColor.White
                Console.WriteLine()
            ElseIf BroadCast = "/clearroot" Then
                ' Clearing the root lets the next /imtheroot from a "***" group succeed. It also
                ' lifts the root's protection from mute, ban and kick.
                strRoot = String.Empty
                Console.WriteLine("Root Cleared")
            ElseIf BroadCast = "/muteall" Then
                ' Muting is handled by the client: every non-banned client receives "/v/mute",
                ' followed by the notice as an ordinary line.
                SendToAllClients("/v/mute")
                SendToAllClients("You are muted by the server for maintenance. Please wait 1 Minute.")
            ElseIf BroadCast.StartsWith("/demute|") Then
                ' The expected format is "/demute|nick". Every connection whose nick matches
                ' exactly gets a green notice and "/v/demute" in one write, separated by line
                ' breaks.
                Dim Muteuser As String = BroadCast.Split("|"c)(1)
                For Each Con As NewConnection In ConnectionList
                    If Con.Nick = Muteuser Then
                        SendToOneClient(2, Con, vbNewLine & "/g[§] Demute from Server" & vbNewLine & "/v/demute")
                    End If
                Next
            ElseIf BroadCast = "/demuteall" Then
                SendToAllClients("/v/demute")
                SendToAllClients("You are demuted by the server. Thank you for your patience.")
            ElseIf BroadCast = "/list" Then
                ' Only entries whose online value is exactly "True" are counted. For example,
                ' flags True, False, True give "[1] firstnick" and "[2] thirdnick". The nick is
                ' looked up in "numbers" by ID.
                SendToAllClients("[?] << USERLISTE START >>")
                Dim x As Integer = 1

                For Each sec As IniFileKeyValuePair In iniUser.Sections.Item("online").KeyValues
                    If sec.Value = "True" Then
                        SendToAllClients("[" & x & "] " & iniUser.Sections.Item("numbers").KeyValues(sec.Key).Value)
                        x = x + 1
                    End If
                Next
                SendToAllClients("[?] << USERLISTE ENDE >>")
                x = 1

            ElseIf BroadCast = "/time" Then

                SendToAllClients("[SERVER] Es ist " & Now.ToShortTimeString)

            ElseIf BroadCast = "/file" Then

                Console.ForegroundColor = ConsoleColor.Blue
                Console.Write("Pfad zur Datei: ")
                Console.ForegroundColor = ConsoleColor.White
                Dim FilePath As String = Console.ReadLine.Replace("""", "")
                Console.ForegroundColor = ConsoleColor.Blue
                ' The whole file is read into memory and Base64-encoded, so 3 bytes become 4
                ' characters. Clients receive "file§name§base64§extension§Server", the same layout
                ' a user's file relay produces with the nick in place of "Server".
                Dim File As Byte() = IO.File.ReadAllBytes(FilePath)
                Dim Info As New FileInfo(FilePath)
                Dim Endung As String = Info.Extension
                SendToAllClients("file§" & Info.Name & "§" & Convert.ToBase64String(File) & "§" & Endung & "§Server")
                Console.WriteLine("Datei versendet.")
                Console.ForegroundColor = ConsoleColor.White
            Else
                SendToAllClients("[SERVER] Broadcast: " & BroadCast)
                Console.ForegroundColor = ConsoleColor.Blue
                Console.WriteLine("[302] Me: " & BroadCast)
                Console.ForegroundColor = ConsoleColor.White

            End If

        Loop While True
    End Sub

    ''' <summary>
    ''' Each connection's thread reads one line per pass. It drops the line if the account is
    ''' banned, finds this nick's detector, checks for spam, and then dispatches the line by prefix.
    ''' Dispatch happens only inside the matching detector's iteration. A line from a nick that has
    ''' no detector is therefore read but not acted on.
    ''' </summary>
    Private Sub listenToConnection(ByVal con As NewConnection)
        Do
            Dim Data As String = Nothing
            Try
                Data = con.rStream.ReadLine
                ' Every occurrence of "/bcast " is removed, not only the leading one. For example,
                ' "/bcast Hallo" becomes "Hallo", which the /bcast branch broadcasts if allowed.
                Dim BroadCast As String = Data.Replace("/bcast ", "")
                ' A banned user stays connected only to ask for the deban (/brequest) and to get /v/debann.
                If iniUser.Sections.Item("bann").KeyValues(con.ID).Value = "True" AndAlso Data <> "/brequest" Then Continue Do
                'Detector Check
                For Each Detect As SpamDetector.Detector In Detectors.ToArray()
                    If Detect.isRegarding(con.Nick) Then
                        ' isSpam sees the raw line. When it fires for the session root, the empty
                        ' branch drops the line: it is neither punished nor processed, and SetLast
                        ' is not called.
                        If Detect.isSpam(Data) Then
                            If con.Nick = strRoot Then
                            Else
                                SendToAllClients("[SERVER] Broadcast: ᴧ₀" & con.Nick & "⁞ wurde wegen Spam gemutet")
                                Console.WriteLine("[421] Too Many.")
                                Console.WriteLine("[SERVER] Broadcast: " & con.Nick & " wurde wegen Spam gemutet")
                                SendToOneClient(2, con, vbNewLine & "/r[!] Don't spam!" & vbNewLine & "/v/mute")

                                ' Users whose group has MTR are told to start a mute timer for
                                ' this nick. The muted client itself got "/v/mute" just above.
                                SendToAllMuteTimers(True, con.Nick)
                            End If
                        Else
                            ' Game relay, file, update, "#" and status lines are not echoed to the
                            ' console. The empty branches only skip the echo, and the line is
                            ' still dispatched below.
                            If Data.Contains("--lrace") OrElse Data.Contains("--slf") Then
                            ElseIf Data.Contains("file§") OrElse Data.Contains("update§") Then
                            ElseIf Data.StartsWith("#") OrElse Data.StartsWith("|state|") Then
                            Else
                                Console.ForegroundColor = ConsoleColor.Yellow
                                Console.WriteLine("[302] " & con.Nick & " : " & Data)
                            End If
                            Console.ForegroundColor = ConsoleColor.White
                            'Daten verarbeiten
                            If Data = "/closeall" Then
                                If con.Nick = strRoot Then
                                    ' Only the session root can hide all clients. Anyone else who
                                    ' tries is reported to the NOT group with nick and ID, and
                                    ' nothing is sent to the clients.
                                    SendToAllClients("/close")
                                    Report(vbNewLine & "[SERVER]: Benutzen sie bitte /vshow." & vbNewLine)
                                Else
                                    Report(vbNewLine & "[SERVER]: ᴧ₀" & con.Nick & "⁞ (ID: ᴧ₀" & con.ID & "⁞) wollte alle Fenster schließen." & vbNewLine)
                                End If
                            ElseIf Data.StartsWith("file§") Then
                                ' The sender's nick is appended as a final "§" field. This keeps
                                ' the same field order as the server's own /file message, which
                                ' ends in "Server".
                                SendToAllClients(Data & "§" & con.Nick)
                            ElseIf Data = "getAllUser" Then
                                ' Names are the keys of "names", and states follow the "online"
                                ' section in its own order. The codes are 1 online, 2 playing, 5
                                ' banned and 0 otherwise, and the first match wins, so an online
                                ' banned user shows 1. For example, the replies could be
                                ' "setNames§anna§ben" and "setStates§1§0", which line up only if
                                ' both sections list the same users in the same order.
                                Dim UserList As New List(Of String)
                                For Each sec As IniFileKeyValuePair In iniUser.Sections.Item("names").KeyValues
                                    If sec.Key <> String.Empty Then
                                        UserList.Add(sec.Key)
                                    End If
                                Next

                                Dim UserStates As New List(Of Integer)

                                For Each sec As IniFileKeyValuePair In iniUser.Sections.Item("online").KeyValues
                                    If sec.Key <> String.Empty Then
                                        If sec.Value = "True" Then
                                            UserStates.Add(1)
                                        ElseIf iniUser.Sections.Item("play").KeyValues(sec.Key).Value = "True" Then
                                            UserStates.Add(2)
                                        ElseIf iniUser.Sections.Item("bann").KeyValues(sec.Key).Value = "True" Then
                                            UserStates.Add(5)
                                        Else
                                            UserStates.Add(0)
                                        End If
                                    End If
                                Next

                                Dim strNames As String = String.Empty
                                For Each User As String In UserList
                                    strNames = strNames & "§" & User
                                Next

                                SendToOneClient(2, con, "setNames" & strNames)

                                Dim strStates As String = String.Empty
                                For Each State As Integer In UserStates
                                    strStates = strStates & "§" & State
                                Next

                                SendToOneClient(2, con, "setStates" & strStates)

                            ElseIf Data.StartsWith("updatedescription§") Then
                                ' Only "***" groups may store the description. Any other sender is
                                ' ignored without a reply. The text is the part after the first
                                ' "§" and before any second one.
                                If isAllowed("***", con.Group) Then strUDesc = Data.Split("§"c)(1)
                            ElseIf Data.StartsWith("update§") Then
                                If isAllowed("***", con.Group) = False Then
                                    SendToOneClient(2, con, "/r[§]: You don't have access to that command.")
                                    Console.ForegroundColor = ConsoleColor.Red
                                    Console.WriteLine("[401] Unauthorized.")
                                    SendToMonitor(vbNewLine & Now.ToLongTimeString & " >>> DEADBEEF >>> " & con.Nick & " (ID: " & con.ID & ") >>> " & Data)
                                    Console.ForegroundColor = ConsoleColor.White
                                    Report("[§]: " & con.Nick & " (ID: " & con.ID & ") tried to use update")
                                Else
                                    ' The announced file is remembered for later logins and also
                                    ' pushed at once to every connected client whose version
                                    ' differs from "latest". The sender gets "updatesuccess".
                                    strUFile = Data.Split("§"c)(1)
                                    SendToOneClient(2, con, "updatesuccess")
                                    For Each conL As NewConnection In ConnectionList
                                        If conL.Version <> iniUser.Sections.Item("versions").KeyValues("latest").Value Then
                                            SendToOneClient(2, conL, "update§" & strUDesc & "§" & strUFile)
                                        End If
                                    Next
                                End If
                            ElseIf Data.StartsWith("/r") Then
                                If isAllowed("RED", con.Group) = False Then
                                    SendToOneClient(2, con, "/r[§]: You don't have access to that command.")
                                    Console.ForegroundColor = ConsoleColor.Red
                                    Console.WriteLine("[401] Unauthorized.")
                                    SendToMonitor(vbNewLine & Now.ToLongTimeString & " >>> DEADBEEF >>> " & con.Nick & " (ID: " & con.ID & ") >>> " & Data)
                                    Console.ForegroundColor = ConsoleColor.White
                                    Report("[§]: " & con.Nick & " (ID: " & con.ID & ") tried to use /r")
                                Else
                                    Console.WriteLine(con.Nick & ": " & Data)
                                    ' Remove(0,3) drops the tag and the space after it. For
                                    ' example, "/r Hallo" from anna becomes "/ranna [12:30]:
                                    ' Hallo". A line shorter than three characters throws and is
                                    ' skipped by the first catch.
                                    SendToAllClients("/r" & con.Nick & " [" & Now.ToShortTimeString & "]: " & Data.Remove(0, 3))
                                End If
                            ElseIf Data.StartsWith("/y") Then
                                If isAllowed("YEL", con.Group) = False Then
                                    SendToOneClient(2, con, "/r[§]: You don't have access to that command.")
                                    Console.ForegroundColor = ConsoleColor.Red
                                    Console.WriteLine("[401] Unauthorized.")
                                    SendToMonitor(vbNewLine & Now.ToLongTimeString & " >>> DEADBEEF >>> " & con.Nick & " (ID: " & con.ID & ") >>> " & Data)
                                    Console.ForegroundColor = ConsoleColor.White
                                    Report("[§]: " & con.Nick & " (ID: " & con.ID & ") tried to use /y")
                                Else
                                    Console.WriteLine(con.Nick & ": " & Data)
                                    SendToAllClients("/y" & con.Nick & " [" & Now.ToShortTimeString & "]: " & Data.Remove(0, 3))
                                End If
                            ElseIf Data.StartsWith("<b>") Then
                                If isAllowed("BOL", con.Group) = False Then
                                    SendToOneClient(2, con, "/r[§]: You don't have access to that command.")
                                    Console.ForegroundColor = ConsoleColor.Red
                                    Console.WriteLine("[401] Unauthorized.")
                                    SendToMonitor(vbNewLine & Now.ToLongTimeString & " >>> DEADBEEF >>> " & con.Nick & " (ID: " & con.ID & ") >>> " & Data)
                                    Console.ForegroundColor = ConsoleColor.White
                                    Report("[§]: " & con.Nick & " (ID: " & con.ID & ") tried to use <b>")
                                Else
                                    Console.WriteLine(con.Nick & ": " & Data)
                                    ' "<b>" plus its space is four characters, which is why four
                                    ' are removed here and in the "<i>" branch.
                                    SendToAllClients("<b>" & con.Nick & " [" & Now.ToShortTimeString & "]: " & Data.Remove(0, 4))
                                End If
                            ElseIf Data.StartsWith("<i>") Then
                                If isAllowed("ITA", con.Group) = False Then
                                    SendToOneClient(2, con, "/r[§]: You don't have access to that command.")
                                    Console.ForegroundColor = ConsoleColor.Red
                                    Console.WriteLine("[401] Unauthorized.")
                                    SendToMonitor(vbNewLine & Now.ToLongTimeString & " >>> DEADBEEF >>> " & con.Nick & " (ID: " & con.ID & ") >>> " & Data)
                                    Console.ForegroundColor = ConsoleColor.White
                                    Report("[§]: " & con.Nick & " (ID: " & con.ID & ") tried to use <i>")
                                Else
                                    Console.WriteLine(con.Nick & ": " & Data)
                                    SendToAllClients("<i>" & con.Nick & " [" & Now.ToShortTimeString & "]: " & Data.Remove(0, 4))
                                End If
                            ElseIf Data.StartsWith("/g") Then
                                If isAllowed("GRE", con.Group) = False Then
                                    SendToOneClient(2, con, "/r[§]: You don't have access to that command.")
                                    Console.ForegroundColor = ConsoleColor.Red
                                    Console.WriteLine("[401] Unauthorized.")
                                    SendToMonitor(vbNewLine & Now.ToLongTimeString & " >>> DEADBEEF >>> " & con.Nick & " (ID: " & con.ID & ") >>> " & Data)
                                    Console.ForegroundColor = ConsoleColor.White
                                    Report("[§]: " & con.Nick & " (ID: " & con.ID & ") tried to use /g")
                                Else
                                    Console.WriteLine(con.Nick & ": " & Data)
                                    SendToAllClients("/g" & con.Nick & " [" & Now.ToShortTimeString & "]: " & Data.Remove(0, 3))
                                End If
                            ElseIf Data.StartsWith("/bcast") Then
                                If isAllowed("BCA", con.Group) = False Then
                                    SendToOneClient(2, con, "/r[§]: You don't have access to that command.")
                                    Console.ForegroundColor = ConsoleColor.Red
                                    Console.WriteLine("[401] Unauthorized.")
                                    SendToMonitor(vbNewLine & Now.ToLongTimeString & " >>> DEADBEEF >>> " & con.Nick & " (ID: " & con.ID & ") >>> " & Data)
                                    Console.ForegroundColor = ConsoleColor.White
                                    Report("[§]: " & con.Nick & " (ID: " & con.ID & ") tried to use /bcast")
                                Else
                                    Console.WriteLine("[SERVER] Broadcast: " & BroadCast)
                                    SendToAllClients("[SERVER] Broadcast: " & BroadCast)
                                End If
                            ElseIf Data.StartsWith("/prefix") Then
                                ' The format is "/prefix|nick|prefix|color", and "keep" leaves
                                ' that field as it is. Only the live connections with that nick
                                ' change. Nothing is written to the user file, so the change is
                                ' lost on reconnect.
                                Dim user As String = Data.Split("|"c)(1)
                                Dim prefix As String = Data.Split("|"c)(2)
                                Dim color As String = Data.Split("|"c)(3)
                                For Each sec As NewConnection In ConnectionList
                                    If sec.Nick = user Then
                                        If prefix <> "keep" Then
                                            sec.Prefix = prefix
                                        End If
                                        If color <> "keep" Then
                                            sec.Color = color
                                        End If
                                    End If
                                Next
                            ElseIf Data = "/clsall" Then
                                If isAllowed("CLS", con.Group) = False Then
                                    SendToOneClient(2, con, "/r[§]: You don't have access to that command.")
                                    Console.ForegroundColor = ConsoleColor.Red
                                    Console.WriteLine("[401] Unauthorized.")
                                    SendToMonitor(vbNewLine & Now.ToLongTimeString & " >>> DEADBEEF >>> " & con.Nick & " (ID: " & con.ID & ") >>> " & Data)
                                    Console.ForegroundColor = ConsoleColor.White
                                    Report("[§]: " & con.Nick & " (ID: " & con.ID & ") tried to use /clsall")
                                Else
                                    SendToAllClients("/cls")
                                End If
                            ElseIf Data = "/detect" Then
                                If isAllowed("DCT", con.Group) = False Then
                                    SendToOneClient(2, con, "/r[§]: You don't have access to that command.")
                                    Console.ForegroundColor = ConsoleColor.Red
                                    Console.WriteLine("[401] Unauthorized.")
                                    SendToMonitor(vbNewLine & Now.ToLongTimeString & " >>> DEADBEEF >>> " & con.Nick & " (ID: " & con.ID & ") >>> " & Data)
                                    Console.ForegroundColor = ConsoleColor.White
                                    Report("[§]: " & con.Nick & " (ID: " & con.ID & ") tried to use /detect")
                                Else
                                    ' Deactivate is called on this user's own detector. The loop
                                    ' still reaches it on later lines, so whatever a deactivated
                                    ' detector returns from isSpam decides what happens next.
                                    For Each OwnDetect As SpamDetector.Detector In Detectors.ToArray()
                                        If OwnDetect.isRegarding(con.Nick) Then
                                            OwnDetect.Deactivate()
                                            SendToOneClient(2, con, "[DETECT] You deactivated your detector.")
                                        End If
                                    Next
                                End If
                            ElseIf Data = "/?" Then
                                If isAllowed("HEL", con.Group) = False Then
                                    SendToOneClient(2, con, "/r[§]: You don't have access to that command.")
                                    Console.ForegroundColor = ConsoleColor.Red
                                    Console.WriteLine("[401] Unauthorized.")
                                    SendToMonitor(vbNewLine & Now.ToLongTimeString & " >>> DEADBEEF >>> " & con.Nick & " (ID: " & con.ID & ") >>> " & Data)
                                    Console.ForegroundColor = ConsoleColor.White
                                    Report("[§]: " & con.Nick & " (ID: " & con.ID & ") tried to use /?")
                                Else
                                    SendToOneClient(2, con, vbNewLine & "[?]: /bcast [TEXT]: Schreibt als Server" & vbNewLine & "[?]: /clsall: Löscht den Verlauf" & vbNewLine & "[?]: /closeall: Versteckt alle Clients" & vbNewLine & "[?]: /?: Ruft alle Befehle ab" & vbNewLine & "[?]: /r [TEXT]: Schreibt rot" & vbNewLine & "[?]: /y [TEXT]: Schreibt gelb" & vbNewLine & "[?]: /g [TEXT]: Schreibt grün" & vbNewLine & "[?]: /mute [USER]: Mutet [USER] für 1 Min" & vbNewLine & "[?]: /kick [USER]: Kickt [USER]" & vbNewLine & "[?]: /warn [USER]: Verwarnt [USER]" & vbNewLine & "[?]: \pn: PN" & vbNewLine & "[?] /who: listet die User die Online sind" & vbNewLine & "[?] <b> [TEXT]: Schreibt Fett" & vbNewLine & "[?] <i> [TEXT]: Schreibt Schräg" & vbNewLine)
                                End If
                            ElseIf Data = "/who" Then
                                ' /who is answered to every non-banned client, not only to the
                                ' sender, with the same numbered list as the console's /list.
                                Console.WriteLine("[200] OK.")
                                SendToAllClients("[?] << USERLISTE START >>")
                                Dim x As Integer = 1

                                For Each sec As IniFileKeyValuePair In iniUser.Sections.Item("online").KeyValues
                                    If sec.Value = "True" Then
                                        SendToAllClients("[" & x & "] " & iniUser.Sections.Item("numbers").KeyValues(sec.Key).Value)
                                        x = x + 1
                                    End If
                                Next
                                SendToAllClients("[?] << USERLISTE ENDE >>")

                                x = 1
                            ElseIf Data = "/imtheroot" Then

                                ' The first "***" user to ask becomes the root, and that stays
                                ' until the console sends /clearroot. A later request is refused,
                                ' and every connection of the current root is told who tried.
                                If isAllowed("***", con.Group) = False Then
                                    SendToOneClient(2, con, "/r[§]: You don't have access to that command.")
                                    Console.ForegroundColor = ConsoleColor.Red
                                    Console.WriteLine("[401] Unauthorized.")
                                    SendToMonitor(vbNewLine & Now.ToLongTimeString & " >>> DEADBEEF >>> " & con.Nick & " (ID: " & con.ID & ") >>> " & Data)
                                    Console.ForegroundColor = ConsoleColor.White
                                    Report("[§]: " & con.Nick & " (ID: " & con.ID & ") tried to use /imtheroot")
                                ElseIf strRoot = String.Empty Then
                                    Console.WriteLine("[200] OK.")
                                    SendToOneClient(2, con, "[SERVER] You are the session-root!")
                                    strRoot = con.Nick
                                Else
                                    SendToOneClient(2, con, "[SERVER] Session-root already exists!")

                                    For Each recon As NewConnection In ConnectionList
                                        If recon.Nick = strRoot Then
                                            SendToOneClient(2, recon, "[SERVER] " & con.Nick & " tried to became the session-root.")
                                        End If
                                    Next
                                End If

                            ElseIf Data.StartsWith("/imabot") Then
                                ' "/imabot|name|version|message" is relayed in the same
                                ' "!§...§...§ text" frame as normal chat. The bot name and version
                                ' take the slots that normally hold color and prefix.
                                Dim Botname As String = Data.Split("|"c)(1)
                                Dim Botversion As String = Data.Split("|"c)(2)
                                Dim BotMsg As String = Data.Split("|"c)(3)
                                Console.WriteLine(con.Nick & ": " & Data)
                                SendToAllClients("!§" & Botname & "§" & Botversion & "§ [" & Now.ToShortTimeString & "]: " & BotMsg)
                            ElseIf Data.StartsWith("/lbalken|") Then
                                ' "/lbalken|" is nine characters, so the rest is the opponent's
                                ' nick. The opponent's play flag is found through "names", which
                                ' maps nick to ID. If it reads "False", both players are flagged
                                ' as playing and each client gets "//lbalken|" with the other's
                                ' nick.
                                Dim Opponent As String = Data.Remove(0, 9)
                                If Opponent = con.Nick Then
                                    Console.WriteLine("[409] Conflict.")
                                    SendToOneClient(2, con, "/msg|Error|Fehler|Du kannst nicht gegen dich selber spielen!")
                                Else
                                    For Each con2 As NewConnection In ConnectionList
                                        If con2.Nick = Opponent Then
                                            If iniUser.Sections.Item("play").KeyValues(iniUser.Sections.Item("names").KeyValues(Opponent).Value).Value = "False" Then
                                                SendToOneClient(2, con2, "//lbalken|" & con.Nick)
                                                SendToOneClient(2, con, "//lbalken|" & Opponent)
                                                SendToAllClients("[GAME] ᴧ₀" & con.Nick & "⁞ spielt Ladebalkenrennen gegen ᴧ₀" & Opponent & "⁞")
                                                iniUser.Sections.Item("play").KeyValues(con.ID).Value = "True"
                                                iniUser.Sections.Item("play").KeyValues(iniUser.Sections.Item("names").KeyValues(Opponent).Value).Value = "True"
                                            Else
                                                SendToOneClient(2, con, "/msg|Error|Fehler|" & Opponent & " spielt gerade!")
                                            End If
                                        End If
                                    Next
                                End If
                            ElseIf Data = "stoppedplay" Then
                                ' Only the sender's play flag is cleared. The opponent's flag
                                ' stays "True" until that client also sends "stoppedplay".
                                iniUser.Sections.Item("play").KeyValues(con.ID).Value = "False"
                                SendToAllClients("[UNGAME] " & con.Nick)
                            ElseIf Data.StartsWith("--lrace") Then
                                ' The format is "--lrace|targetnick|points". CInt rejects a
                                ' non-numeric score, and that line is then skipped by the first
                                ' catch. The target receives "--lrace|points" without the sender's
                                ' name.
                                Dim Spieler2 As String = Data.Split("|"c)(1)
                                Dim Points As Integer = CInt(Data.Split("|"c)(2))
                                For Each Spieler1 As NewConnection In ConnectionList
                                    If Spieler1.Nick = Spieler2 Then
                                        SendToOneClient(2, Spieler1, "--lrace|" & Points)

                                    End If
                                Next

                            ElseIf Data.StartsWith("--slf|") Then
                                ' After the six-character "--slf|", the first three characters are
                                ' the game code and the fourth is a separator. For example,
                                ' "--slf|AB1|CREATE|5" gives Game "AB1", Call "CREATE|5" and a
                                ' round count of 5.
                                Dim SLFCommand As String = Data.Remove(0, 6)
                                Dim Game As String = SLFCommand.Remove(3, SLFCommand.Length - 3)
                                Dim [Call] As String = SLFCommand.Remove(0, 4)
                                If [Call].StartsWith("CREATE|") Then
                                    Dim Durchgaenge As Integer = Integer.Parse([Call].Remove(0, 7))
                                    ' The creator is added as the game's first user. Another
                                    ' CREATE with the same code adds a second game, and every
                                    ' later loop acts on all games with that code.
                                    Dim SLFGame As New SLF(con.Nick, Game, Durchgaenge)
                                    SLFGames.Add(SLFGame)

                                    Console.WriteLine(con.Nick & " created " & SLFGame.Identifier)

                                    SLFGame.User.Add(con.Nick)

                                ElseIf [Call] = "JOIN" Then
                                    ' JOIN adds the sender only while the game is not running, and
                                    ' replies with the round count. A join to a running game gets
                                    ' no reply.
                                    For Each SLFGame As SLF In SLFGames
                                        If SLFGame.Identifier = Game Then
                                            If SLFGame.Running = False Then
                                                SLFGame.User.Add(con.Nick)
                                                SendToOneClient(2, con, "--slf|ROUNDS|" & SLFGame.Rounds)
                                                Console.WriteLine(con.Nick & " joined " & SLFGame.Identifier)
                                            Else
                                            End If
                                        End If
                                    Next
                                ElseIf [Call].StartsWith("VAL|") Then
                                    For Each SLFGame As SLF In SLFGames
                                        If SLFGame.Identifier = Game Then
                                            SLFGame.SetWord(con.Nick, [Call].Remove(0, 4))
                                        End If
                                    Next
                                ElseIf [Call] = "CALC" Then
                                    For Each SLFGame As SLF In SLFGames
                                        If SLFGame.Identifier = Game Then
                                            SLFGame.SendPoints()
                                        End If
                                    Next
                                ElseIf [Call].StartsWith("NEXT|") Then
                                    For Each SLFGame As SLF In SLFGames
                                        If SLFGame.Identifier = Game Then
                                            Try
                                                ' The NEXT call is split into three fields: an
                                                ' integer, a text and an integer. A missing field or
                                                ' non-numeric text throws inside this Try, and only
                                                ' the messages are printed to the console.
                                                SLFGame.SendRound(CInt([Call].Split("|"c)(1)), [Call].Split("|"c)(2), CInt([Call].Split("|"c)(3)))

                                            Catch ex As Exception
                                                Console.WriteLine(ex.Message)
                                                If ex.InnerException IsNot Nothing Then Console.WriteLine(ex.InnerException.Message)
                                            End Try
                                        End If
                                    Next
                                ElseIf [Call] = "START" Then
                                    ' START sets Running even with only one user, which locks out
                                    ' joins. The user list is sent only when there are at least
                                    ' two players. For example, anna and ben give
                                    ' "--slf|START|§anna§ben", which goes to every client, not
                                    ' only the players.
                                    For Each SLFGame As SLF In SLFGames.Where(Function(g) g.Identifier = Game)
                                        SLFGame.Running = True
                                        If SLFGame.User.Count > 1 Then
                                            Dim UserMsg As String = String.Empty
                                            For Each User As String In SLFGame.User
                                                UserMsg = UserMsg & "§" & User
                                            Next
                                            Console.WriteLine("--slf|START|" & UserMsg)
                                            SendToAllClients("--slf|START|" & UserMsg)
                                        End If
                                    Next
                                End If
                            ElseIf Data.StartsWith("$pex") Then
                                ' The "$pex " prefix is five characters. In the sub-commands,
                                ' "infobyname " is eleven and "infobyid " is nine characters long.
                                ' A connection whose nick is literally "root" gets the stored
                                ' "user" value passed to AnswerPex. Everyone else gets "*".
                                Dim Info As String = Data.Remove(0, 5)
                                If isAllowed("PEX", con.Group) = False Then
                                    SendToOneClient(2, con, "/r[§]: You don't have access to that command.")
                                    Console.ForegroundColor = ConsoleColor.Red
                                    Console.WriteLine("[401] Unauthorized.")
                                    SendToMonitor(vbNewLine & Now.ToLongTimeString & " >>> DEADBEEF >>> " & con.Nick & " (ID: " & con.ID & ") >>> " & Data)
                                    Console.ForegroundColor = ConsoleColor.White
                                    Report("[§]: " & con.Nick & " (ID: " & con.ID & ") tried to use $pex")
                                ElseIf Info.StartsWith("infobyname") Then
                                    Dim Username As String = Info.Remove(0, 11)
                                    Dim UserID As String = iniUser.Sections.Item("names").KeyValues(Username).Value
                                    If con.Nick = "root" Then
                                        AnswerPex(con.Nick, "Info", Username, iniUser.Sections.Item("names").KeyValues(Username).Value, iniUser.Sections.Item("user").KeyValues(UserID).Value, iniUser.Sections.Item("admin").KeyValues(UserID).Value, iniUser.Sections.Item("color").KeyValues(UserID).Value)
                                    Else
                                        AnswerPex(con.Nick, "Info", Username, iniUser.Sections.Item("names").KeyValues(Username).Value, "*", iniUser.Sections.Item("admin").KeyValues(UserID).Value, iniUser.Sections.Item("color").KeyValues(UserID).Value)
                                    End If

                                ElseIf Info.StartsWith("infobyid") Then
                                    Dim UserID As String = Info.Remove(0, 9)
                                    If con.Nick = "root" Then
                                        AnswerPex(con.Nick, "Info", iniUser.Sections.Item("numbers").KeyValues(UserID).Value, UserID, iniUser.Sections.Item("user").KeyValues(UserID).Value, iniUser.Sections.Item("admin").KeyValues(UserID).Value, iniUser.Sections.Item("color").KeyValues(UserID).Value)
                                    Else
                                        AnswerPex(con.Nick, "Info", iniUser.Sections.Item("numbers").KeyValues(UserID).Value, UserID, "*", iniUser.Sections.Item("admin").KeyValues(UserID).Value, iniUser.Sections.Item("color").KeyValues(UserID).Value)
                                    End If
                                ElseIf Info.StartsWith("group") Then
                                    ' The format is "group ID newgroup". ID "0001" is never
                                    ' changed, and only the session root may change groups. The
                                    ' file is saved at once, but Grouplist and the Group of live
                                    ' connections stay unchanged until that user logs in again.
                                    Dim UserID As String = Info.Split(" "c)(1)
                                    If Not UserID = "0001" Then
                                        If con.Nick = strRoot Then
                                            iniUser.Sections.Item("admin").KeyValues(UserID).Value = Info.Split(" "c)(2)
                                            iniUser.Save(Pfad)
                                            AnswerPex(con.Nick, "Group", iniUser.Sections.Item("numbers").KeyValues(UserID).Value, UserID, "", iniUser.Sections.Item("admin").KeyValues(UserID).Value)
                                        End If
                                    End If
                                ElseIf Info.StartsWith("color") Then
                                    ' The format is "color ID value". The entry is changed and
                                    ' saved, and Colorlist is rebuilt from the file. The live
                                    ' connection keeps the Color it got at login.
                                    Dim UserID As String = Info.Split(" "c)(1)
                                    iniUser.Sections.Item("color").KeyValues(UserID).Value = Info.Split(" "c)(2)
                                    iniUser.Save(Pfad)
                                    Colorlist.Clear()
                                    For Each sec As IniFileKeyValuePair In iniUser.Sections.Item("color").KeyValues
                                        Colorlist.Add(sec.Value)
                                    Next
                                    AnswerPex(con.Nick, "Color", iniUser.Sections.Item("numbers").KeyValues(UserID).Value, UserID, "", "", iniUser.Sections.Item("color").KeyValues(UserID).Value)
                                End If
                            ElseIf Data = "/mrequest" Then
                                ' Demute and deban requests go only to members of the NOT group.
                                ' The ban filter above lets /brequest through for banned users.
                                Report("[REQUEST]: " & con.Nick & " (ID: " & con.ID & ") asked for demute.")
                            ElseIf Data = "/brequest" Then
                                Report("[REQUEST]: " & con.Nick & " (ID: " & con.ID & ") asked for deban.")
                            ElseIf Data = "/pex" Then
                                If isAllowed("PEX", con.Group) Then
                                    SendToOneClient(2, con, "openpex")
                                Else
                                    SendToOneClient(2, con, "/r[§]: You don't have access to that command.")
                                    Console.ForegroundColor = ConsoleColor.Red
                                    Console.WriteLine("[401] Unauthorized.")
                                    SendToMonitor(vbNewLine & Now.ToLongTimeString & " >>> DEADBEEF >>> " & con.Nick & " (ID: " & con.ID & ") >>> " & Data)
                                    Console.ForegroundColor = ConsoleColor.White
                                    Report("[§]: " & con.Nick & " (ID: " & con.ID & ") tried to use /pex")
                                End If
                            ElseIf Data.StartsWith("/msg") Then
                                If isAllowed("MSG", con.Group) = False Then
                                    SendToOneClient(2, con, "/r[§]: You don't have access to that command.")
                                    Console.ForegroundColor = ConsoleColor.Red
                                    Console.WriteLine("[401] Unauthorized.")
                                    SendToMonitor(vbNewLine & Now.ToLongTimeString & " >>> DEADBEEF >>> " & con.Nick & " (ID: " & con.ID & ") >>> " & Data)
                                    Console.ForegroundColor = ConsoleColor.White

                                    Report("[§]: " & con.Nick & " (ID: " & con.ID & ") tried to use /msg")
                                Else
                                    Dim Toperson As String = Data.Split("|"c)(1)
                                    Dim Icon As String = Data.Split("|"c)(2)
                                    Dim Title As String = Data.Split("|"c)(3)
                                    Dim msg As String = Data.Split("|"c)(4)
                                    For Each Coni As NewConnection In ConnectionList
                                        If Coni.Nick = Toperson Then
                                            SendToOneClient(2, Coni, "/msg|" & Icon & "|" & Title & "|" & msg)
                                        End If
                                    Next
                                End If
                            ElseIf Data.StartsWith("/mute") Then
                                ' "/mute " is six characters, so the rest is the nick. Only
                                ' connected users with that exact nick are muted, and the session
                                ' root is refused. Offline targets get no reply.
                                Dim Muteuser As String = Data.Remove(0, 6)
                                If isAllowed("MUT", con.Group) = False Then
                                    SendToOneClient(2, con, "/r[§]: You don't have access to that command.")
                                    Console.ForegroundColor = ConsoleColor.Red
                                    Console.WriteLine("[401] Unauthorized.")
                                    SendToMonitor(vbNewLine & Now.ToLongTimeString & " >>> DEADBEEF >>> " & con.Nick & " (ID: " & con.ID & ") >>> " & Data)
                                    Console.ForegroundColor = ConsoleColor.White
                                    Report("[§]: " & con.Nick & " (ID: " & con.ID & ") tried to use /mute")
                                Else
                                    For Each Soni As NewConnection In ConnectionList
                                        If Soni.Nick = Muteuser Then
                                            If Muteuser = strRoot Then
                                                Console.WriteLine("[423] Locked.")
                                                SendToOneClient(2, con, "/r[§]: This user could not be muted.")
                                            Else
                                                SendToAllClients("[SERVER] Broadcast: ᴧ₀" & Muteuser & "⁞ wurde für 1 Min gemutet")
                                                Console.WriteLine("[SERVER] Broadcast: " & Muteuser & " wurde für 1 Min gemutet")
                                                SendToOneClient(2, Soni, "/v/mute")

                                                SendToAllMuteTimers(True, Muteuser)
                                            End If
                                        End If
                                    Next
                                End If
                            ElseIf Data.StartsWith("/bann") Then
                                ' The nick is the text after "/bann " and before any "|". The ban
                                ' is written through "names", which maps nick to ID, and is
                                ' announced even if the user is not connected. It stays in memory
                                ' until the next save.
                                Dim Bannuser As String = Data.Remove(0, 6).Split("|"c)(0)
                                If isAllowed("BAN", con.Group) = False Then
                                    Console.ForegroundColor = ConsoleColor.Red
                                    Console.WriteLine("[401] Unauthorized.")
                                    SendToMonitor(vbNewLine & Now.ToLongTimeString & " >>> DEADBEEF >>> " & con.Nick & " (ID: " & con.ID & ") >>> " & Data)
                                    Console.ForegroundColor = ConsoleColor.White
                                    SendToOneClient(2, con, "/r[§]: You don't have access to that command.")
                                    Report("[§]: " & con.Nick & " (ID: " & con.ID & ") tried to use /bann")
                                Else
                                    If Bannuser = strRoot Then
                                        Console.WriteLine("[423] Locked.")
                                        SendToOneClient(2, con, "/r[§]: This user could not be banned.")
                                        For Each recon As NewConnection In ConnectionList
                                            If recon.Nick = strRoot Then
                                                SendToOneClient(2, recon, "[SERVER] " & con.Nick & " tried to bann you.")
                                            End If
                                        Next
                                    Else
                                        For Each Boni As NewConnection In ConnectionList
                                            If Boni.Nick = Bannuser Then
                                                SendToOneClient(2, Boni, "/v/bann")
                                            End If
                                        Next
                                        SendToAllClients("[SERVER] Broadcast: ᴧ₀" & Bannuser & "⁞ wurde gebannt")
                                        Console.WriteLine("[SERVER] Broadcast: " & Bannuser & " wurde gebannt")
                                        iniUser.Sections.Item("bann").KeyValues(iniUser.Sections.Item("names").KeyValues(Bannuser).Value).Value = "True"
                                    End If
                                End If
                            ElseIf Data = "|active|" Then
                                ' "|active|" announces that the sender is back, and tells MTR
                                ' users to remove the mute timer for this nick.
                                SendToAllClients("[SERVER] Broadcast: ᴧ₀" & con.Nick & "⁞ ist wieder da.")
                                Console.WriteLine("[SERVER] Broadcast: " & con.Nick & " ist wieder da.")

                                SendToAllMuteTimers(False, con.Nick)
                            ElseIf Data.StartsWith("|state|") Then
                                ' "|state|away" splits into "", "state" and "away", so every
                                ' client receives "#nick#away".
                                SendToAllClients("#" & con.Nick & "#" & Data.Split("|"c)(2))
                            ElseIf Data.StartsWith("#") Then
                                ' A line like "#target#text" is sent as "#target#text" to every
                                ' connection of that target, and the same line goes back to the
                                ' sender.
                                For Each conn As NewConnection In ConnectionList
                                    If conn.Nick = Data.Split("#"c)(1) Then
                                        SendToOneClient(2, conn, "#" & conn.Nick & "#" & Data.Split("#"c)(2))
                                        SendToOneClient(2, con, "#" & conn.Nick & "#" & Data.Split("#"c)(2))
                                    End If
                                Next
                            ElseIf Data.StartsWith("/kick") Then
                                ' Only "/v/kick" is sent to the target. The connection is removed
                                ' when that client closes and this thread's read fails.
                                Dim Kickuser As String = Data.Remove(0, 6)
                                If isAllowed("KCK", con.Group) = False Then
                                    SendToOneClient(2, con, "/r[§]: You don't have access to that command.")
                                    Console.ForegroundColor = ConsoleColor.Red
                                    Console.WriteLine("[401] Unauthorized.")
                                    SendToMonitor(vbNewLine & Now.ToLongTimeString & " >>> DEADBEEF >>> " & con.Nick & " (ID: " & con.ID & ") >>> " & Data)
                                    Console.ForegroundColor = ConsoleColor.White
                                    Report("[§]: " & con.Nick & " (ID: " & con.ID & ") tried to use /kick")
                                Else
                                    If Kickuser = strRoot Then
                                        Console.WriteLine("[423] Locked.")
                                        SendToOneClient(2, con, "/r[§]: This user could not be kicked.")
                                        For Each recon As NewConnection In ConnectionList
                                            If recon.Nick = strRoot Then
                                                SendToOneClient(2, recon, "[SERVER] ᴧ₀" & con.Nick & "⁞ tried to kick you.")
                                            End If
                                        Next
                                    Else

                                        For Each Konni As NewConnection In ConnectionList
                                            If Konni.Nick = Kickuser Then
                                                SendToAllClients("[SERVER] Broadcast: ᴧ₀" & Kickuser & "⁞ wurde gekickt")
                                                Console.WriteLine("[SERVER] Broadcast: " & Kickuser & " wurde gekickt")
                                                SendToOneClient(2, Konni, "/v/kick")
                                            End If
                                        Next
                                    End If
                                End If
                            ElseIf Data = "/sd" Then
                                ' Only the session root can shut the server down this way: all
                                ' flags are reset and saved, then End stops the whole process.
                                ' Anyone else is reported to the NOT group.
                                If con.Nick = strRoot Then
                                    For Each sec As IniFileKeyValuePair In iniUser.Sections.Item("online").KeyValues
                                        sec.Value = "False"
                                    Next
                                    For Each sec As IniFileKeyValuePair In iniUser.Sections.Item("play").KeyValues
                                        sec.Value = "False"
                                    Next
                                    iniUser.Save(Pfad)
                                    End
                                Else
                                    Report(vbNewLine & "[SERVER]: ᴧ₀" & con.Nick & "⁞ (ID: ᴧ₀" & con.ID & "⁞) wollte den Server beenden." & vbNewLine)
                                End If
                            ElseIf Data.StartsWith("/-tipp") Then
                                SendToAllClients(Data)
                            ElseIf Data = "/vshow" Then
                                SendToAllClients("/v/show")
                            ElseIf Data = "getUsers" Then
                                ' Builds "setUsers§nick§nick" from the "online" entries that are
                                ' exactly "True" and sends it only to the asker.
                                Dim OnlineUsers As String = String.Empty
                                For Each sec As IniFileKeyValuePair In iniUser.Sections.Item("online").KeyValues
                                    If sec.Value = "True" Then
                                        OnlineUsers = OnlineUsers & "§" & iniUser.Sections.Item("numbers").KeyValues(sec.Key).Value
                                    End If
                                Next

                                Console.WriteLine("[200] OK.")
                                SendToOneClient(2, con, "setUsers" & OnlineUsers)
                            ElseIf Data.StartsWith("/sudo") Then
                                ' The format is "/sudo|nick|command". The command is split at "|"
                                ' like the rest, so a /bcast text stops at its first pipe. Each
                                ' sub-command runs once for every connection whose nick matches
                                ' Victimuser.
                                Dim Command As String = Data.Split("|"c)(2)
                                Dim Victimuser As String = Data.Split("|"c)(1)
                                If isAllowed("SUD", con.Group) = False Then
                                    SendToOneClient(2, con, "/r[§]: You don't have access to that command.")
                                    Console.ForegroundColor = ConsoleColor.Red
                                    Console.WriteLine("[401] Unauthorized.")
                                    SendToMonitor(vbNewLine & Now.ToLongTimeString & " >>> DEADBEEF >>> " & con.Nick & " (ID: " & con.ID & ") >>> " & Data)
                                    Console.ForegroundColor = ConsoleColor.White
                                    Report("[§]: " & con.Nick & " (ID: " & con.ID & ") tried to use /sudo")
                                Else
                                    For Each Suni As NewConnection In ConnectionList
                                        If Suni.Nick = Victimuser Then

                                            If Command.StartsWith("/bcast") Then
                                                Dim Message As String = Command.Remove(0, 7)
                                                For Each ROOTi As NewConnection In ConnectionList
                                                    If ROOTi.Nick = Victimuser Then
                                                        SendToOneClient(2, ROOTi, "[SERVER]: " & Message)
                                                    End If
                                                Next
                                            ElseIf Command = "/spam" Then
                                                For Each ROOTi As NewConnection In ConnectionList
                                                    If ROOTi.Nick = Victimuser Then
                                                        SendToAllClients("[SERVER] Broadcast: " & ROOTi.Nick & " wurde wegen Spam gemutet")
                                                        Console.WriteLine("[SERVER] Broadcast: " & ROOTi.Nick & " wurde wegen Spam gemutet")

                                                        SendToOneClient(2, ROOTi, vbNewLine & "/r[!] Don't spam!" & vbNewLine & "/v/mute")
                                                        SendToAllMuteTimers(True, Victimuser)

                                                    End If
                                                Next
                                            ElseIf Command = "/mute" Then

                                                For Each ROOTi As NewConnection In ConnectionList
                                                    If ROOTi.Nick = Victimuser Then
                                                        SendToAllClients("[SERVER] Broadcast: " & ROOTi.Nick & " wurde gemutet")
                                                        Console.WriteLine("[SERVER] Broadcast: " & ROOTi.Nick & " wurde gemutet")

                                                        SendToOneClient(2, ROOTi, vbNewLine & "/r[!] PUNISHMENT [!]" & vbNewLine & "/v/mute")

                                                        SendToAllMuteTimers(True, Victimuser)

                                                    End If
                                                Next
                                            ElseIf Command = "/demute" Then
                                                For Each ROOTi As NewConnection In ConnectionList
                                                    If ROOTi.Nick = Victimuser Then
                                                        SendToOneClient(2, ROOTi, vbNewLine & "/g[§] Demute from " & con.Nick & vbNewLine & "/v/demute")
                                                    End If
                                                Next
                                            ElseIf Command = "/debann" Then
                                                For Each ROOTi As NewConnection In ConnectionList
                                                    If ROOTi.Nick = Victimuser Then
                                                        SendToOneClient(2, ROOTi, vbNewLine & "/g[§] Deban from " & con.Nick & vbNewLine & "/v/debann")
                                                    End If
                                                Next
                                                ' This deban runs only when the target is connected,
                                                ' because it sits inside the loop. The plain /debann
                                                ' branch also clears the flag for offline users.
                                                SendToAllClients("[SERVER] Broadcast: " & Victimuser & " wurde entbannt.")
                                                iniUser.Sections.Item("bann").KeyValues(iniUser.Sections.Item("names").KeyValues(Victimuser).Value).Value = "False"
                                            ElseIf Command = "/kick" Then
                                                For Each ROOTi As NewConnection In ConnectionList
                                                    If ROOTi.Nick = Victimuser Then
                                                        SendToAllClients("[SERVER] Broadcast: " & Victimuser & " wurde gekickt")
                                                        Console.WriteLine("[SERVER] Broadcast: " & Victimuser & " wurde gekickt")
                                                        SendToOneClient(2, ROOTi, "/v/kick")
                                                    End If
                                                Next

                                            ElseIf Command = "/?" Then
                                                For Each ROOTi As NewConnection In ConnectionList
                                                    If ROOTi.Nick = Victimuser Then
                                                        SendToOneClient(2, ROOTi, vbNewLine & "[SUDO] Command from " & con.Nick)
                                                        SendToOneClient(2, ROOTi, vbNewLine & "[SUDO] /debann: Entbannt User" & vbNewLine & "[SUDO] /spam: Mutet User" & vbNewLine & "[SUDO] /bcast: Schreibt dem User als Server" & vbNewLine & "[SUDO] /mute: Wie /spam" & vbNewLine & "[SUDO] /demute: Demutet den User" & vbNewLine & "[SUDO] /?: Zeigt alle SUDO-Commands" & vbNewLine)
                                                    End If
                                                Next
                                            End If

                                        End If
                                    Next
                                End If

                            ElseIf Data.StartsWith("/demute") Then

                                ' The format is "/demute|nick". Only DMT groups may use it, and
                                ' only connected users with that exact nick receive "/v/demute".
                                If isAllowed("DMT", con.Group) Then

                                    For Each Demuti As NewConnection In ConnectionList
                                        If Demuti.Nick = Data.Split("|"c)(1) Then
                                            SendToOneClient(2, Demuti, vbNewLine & "/g[§] Demute from " & con.Nick & vbNewLine & "/v/demute")
                                        End If
                                    Next

                                Else
                                    SendToOneClient(2, con, "/r[§]: You don't have access to that command.")
                                    Console.ForegroundColor = ConsoleColor.Red
                                    Console.WriteLine("[401] Unauthorized.")
                                    SendToMonitor(vbNewLine & Now.ToLongTimeString & " >>> DEADBEEF >>> " & con.Nick & " (ID: " & con.ID & ") >>> " & Data)
                                    Console.ForegroundColor = ConsoleColor.White
                                    Report("[§]: " & con.Nick & " (ID: " & con.ID & ") tried to use /demute")
                                End If
                            ElseIf Data.StartsWith("/debann") Then
                                ' The format is "/debann|nick". The broadcast and the cleared flag
                                ' happen whether or not the user is online. Connected matches also
                                ' get "/v/debann".
                                If isAllowed("DBN", con.Group) Then

                                    For Each Debanni As NewConnection In ConnectionList
                                        If Debanni.Nick = Data.Split("|"c)(1) Then
                                            SendToOneClient(2, Debanni, vbNewLine & "/g[§] Deban from " & con.Nick & vbNewLine & "/v/debann")
                                        End If
                                    Next
                                    SendToAllClients("[SERVER] Broadcast: ᴧ₀" & Data.Split("|"c)(1) & "⁞ wurde entbannt.")
                                    iniUser.Sections.Item("bann").KeyValues(iniUser.Sections.Item("names").KeyValues(Data.Split("|"c)(1)).Value).Value = "False"
                                Else
                                    SendToOneClient(2, con, "/r[§]: You don't have access to that command.")
                                    Console.ForegroundColor = ConsoleColor.Red
                                    Console.WriteLine("[401] Unauthorized.")
                                    SendToMonitor(vbNewLine & Now.ToLongTimeString & " >>> DEADBEEF >>> " & con.Nick & " (ID: " & con.ID & ") >>> " & Data)
                                    Console.ForegroundColor = ConsoleColor.White
                                    Report("[§]: " & con.Nick & " (ID: " & con.ID & ") tried to use /debann")
                                End If
                            ElseIf Data.StartsWith("/flash|") Then
                                ' The format is "/flash|nick|message". Each matching connection
                                ' receives "/flash|message", without the sender's name.
                                Dim Flashuser As String = Data.Split("|"c)(1)
                                Dim Msg As String = Data.Split("|"c)(2)

                                For Each Con2 As NewConnection In ConnectionList
                                    If Con2.Nick = Flashuser Then
                                        SendToOneClient(2, Con2, "/flash|" & Msg)
                                    End If
                                Next

                            ElseIf Data.StartsWith("/mq|") Then
                                ' Every "%Me" in the line is replaced by the sender's nick, and
                                ' the line is then broadcast unchanged otherwise.
                                SendToAllClients(Data.Replace("%Me", con.Nick))

                            ElseIf Data.StartsWith("@") Then
                                ' A private message looks like "@|ben|hi": ben receives "/pn|anna|
                                ' [time]: hi", and anna gets "/apnsend|ben| [time]: hi" as
                                ' confirmation. Any text after a second "|" is lost, and nothing
                                ' is sent if ben is not connected.
                                Dim Msg As String = Data.Split("|"c)(2)
                                Dim Recv As String = Data.Split("|"c)(1)
                                For Each Conn As NewConnection In ConnectionList
                                    If Conn.Nick = Recv Then
                                        SendToOneClient(2, Conn, "/pn|" & con.Nick & "| [" & Now.ToShortTimeString & "]: " & Msg)
                                        SendToOneClient(2, con, "/apnsend|" & Recv & "| [" & Now.ToShortTimeString & "]: " & Msg)
                                    End If
                                Next
                            ElseIf Data.StartsWith("/ipn ") Then
                                ' After the five characters "/ipn " are removed, the rest has the
                                ' same pipe layout as "@" messages. The recipient sees "/ipn |"
                                ' instead of "/pn|".
                                Data = Data.Remove(0, 5)
                                Dim Msg As String = Data.Split("|"c)(2)
                                Dim Recv As String = Data.Split("|"c)(1)
                                For Each Conn As NewConnection In ConnectionList
                                    If Conn.Nick = Recv Then
                                        SendToOneClient(2, Conn, "/ipn |" & con.Nick & "| [" & Now.ToShortTimeString & "]: " & Msg)
                                        SendToOneClient(2, con, "/apnsend|" & Recv & "| [" & Now.ToShortTimeString & "]: " & Msg)
                                    End If
                                Next
                            ElseIf Data.StartsWith("/i ") Then
                                Console.WriteLine("[IMPORTANT] " & con.Nick & ": " & Data)
                                ' "/i " is three characters. The message is framed like normal
                                ' chat but starts with "/i ", and the prefix is sent without the
                                ' "<T>" replacement.
                                SendToAllClients("/i !§" & con.Color & "§" & con.Prefix & "§ [" & Now.ToShortTimeString & "]: " & Data.Remove(0, 3))
                            Else
                                Console.WriteLine(con.Nick & ": " & Data)
                                ' Normal chat is sent as "!§color§prefix§ text". Every "<T>" in
                                ' the prefix becomes the current short time, so "[<T>]" at 12:30
                                ' becomes "[12:30]".
                                SendToAllClients("!§" & con.Color & "§" & con.Prefix.Replace("<T>", Now.ToShortTimeString) & "§ " & Data)
                            End If

                            ' The detector records the line only after it passed isSpam and was
                            ' dispatched. Spam lines, including the root's, never become the last
                            ' message.
                            Detect.SetLast(Data)
                        End If
                    End If
                Next

            Catch ex As Exception When Data IsNot Nothing
                ' A line was read, so the connection is alive: a command with missing or unknown parts is skipped.
            Catch ex As Exception
                ' This catch runs when the read fails or the stream has ended. ReadLine then
                ' leaves Data as Nothing, so the first catch does not match. The connection is
                ' taken out with a filtered copy, so loops still holding the old list finish
                ' without error.
                SyncLock ConnectionLock
                    ConnectionList = ConnectionList.Where(Function(c) c IsNot con).ToList()
                End SyncLock

                Console.ForegroundColor = ConsoleColor.Red
                Console.WriteLine("[410] Gone.")
                Console.WriteLine("[<] " & con.Nick & " has left.")
                Console.ForegroundColor = ConsoleColor.White

                SendToAllClients("[<] ᴧ₀" & con.Nick & "⁞ hat den Chat verlassen.")
                ' Only the in-memory online flag is cleared. The leave broadcast no longer reaches
                ' this user, because it was removed from the list just before.
                iniUser.Sections.Item("online").KeyValues(con.ID).Value = "False"

                con.Stream.Close()
                ' Only the first detector for this nick is removed. Users whose group has CMC keep
                ' theirs across sessions.
                If isAllowed("CMC", con.Group) = False Then
                    For Each Detect As SpamDetector.Detector In Detectors.ToArray()
                        If Detect.isRegarding(con.Nick) Then
                            Detectors.Remove(Detect)
                            Exit For
                        End If
                    Next
                End If
                Exit Do
            End Try
        Loop While True
    End Sub

    ''' <summary>
    ''' Replies to every connection whose nick equals destinationuser. A password of "*" is passed
    ''' through as is. Anything else is decrypted with the module's parameters before it is sent.
    ''' The reply forms are "$pex info user/id pass group color", "$pex group user group" and "$pex
    ''' color user color".
    ''' </summary>
    Sub AnswerPex(ByVal destinationuser As String, ByVal type As String, ByVal user As String, Optional ByVal id As String = "", Optional passwort As String = "", Optional group As String = "", Optional color As String = "")


        For Each con As NewConnection In ConnectionList
            If con.Nick = destinationuser Then
                If passwort <> "*" Then
                    passwort = Module2.RijndaelSimple.Decrypt(passwort, passPhrase, saltValue, hashAlgorithm, passwordIterations, initVector, keySize)
                Else

                End If

                Select Case type

                    Case "Info"
                        SendToOneClient(2, con, "$pex info " & user & "/" & id & " " & passwort & " " & group & " " & color)
                    Case "Group"
                        SendToOneClient(2, con, "$pex group " & user & " " & group)
                    Case "Color"
                        SendToOneClient(2, con, "$pex color " & user & " " & color)

                End Select
            End If
        Next


    End Sub

#Region "REGION_SECURITY"

    ''' <summary>
    ''' Built once by getAllGroups at startup and only read after that, so changes to the
    ''' permissions file need a restart.
    ''' </summary>
    Private Grouplist As New List(Of Usergroup)

    ''' <summary>
    ''' Empty means no update has been announced, so logins with an old version are only logged. An
    ''' "update§" line from a "***" group sets it, and "updatedescription§" sets strUDesc.
    ''' </summary>
    Private strUFile As String = String.Empty
    Private strUDesc As String


    Public iniPermissions As New IniFile
    Private iniUser As New IniFile

    ''' <summary>
    ''' Hashes the UTF-8 bytes of input and returns lowercase hex without separators: 32 characters
    ''' for MD5's 16 bytes. This differs from the login check, which uses SHA-1 over
    ''' Encoding.Default and BitConverter's hyphenated uppercase form.
    ''' </summary>
    Public Function GetMd5Hash(ByVal md5Hash As MD5, ByVal input As String) As String
        '// Convert the input string to a byte array and compute the hash.

        Dim data As Byte() = md5Hash.ComputeHash(System.Text.Encoding.UTF8.GetBytes(input))

        ' // Create a new Stringbuilder to collect the bytes
        ' // and create a string.
        Dim sBuilder As New StringBuilder()

        ' // Loop through each byte of the hashed data 
        ' // and format each one as a hexadecimal string.
        Dim i As Integer
        For i = 0 To data.Length - 1 Step 1
            ' "x2" writes each byte as exactly two lowercase hex digits, so 10 becomes "0a" and
            ' 255 becomes "ff".
            sBuilder.Append(data(i).ToString("x2"))
        Next i

        ' // Return the hexadecimal string.
        Return sBuilder.ToString()
    End Function

    ''' <summary>
    ''' Adds one Usergroup for each section of the permissions file except "def" and "default". It
    ''' appends without clearing, so calling it again would list each group twice.
    ''' </summary>
    Public Sub getAllGroups()
        For Each Gruppe As INILib.IniFileSection In iniPermissions.Sections
            If Gruppe.SectionName <> "def" AndAlso Gruppe.SectionName <> "default" Then
                Dim Usergroupcls As New Usergroup(Gruppe.SectionName)
                Grouplist.Add(Usergroupcls)
            End If
        Next
    End Sub

    ''' <summary>
    ''' The first group whose name matches decides. A group containing "***" allows everything
    ''' except commands listed as "!" plus the code. For example, "***" and "!BAN" deny BAN but
    ''' allow KCK. Other groups need the code itself. If no group matches, the loop ends with no
    ''' Return, and the function yields False.
    ''' </summary>
    Public Function isAllowed(ByVal command As String, ByVal usergroup As String) As Boolean
        For Each Group As Usergroup In Grouplist
            If Group.Name = usergroup Then
                If Group.Permission.Contains("***") Then
                    If Group.Permission.Contains("!" & command) Then
                        Return False
                    Else
                        Return True
                    End If
                Else
                    If Group.Permission.Contains(command) Then
                        Return True
                    Else
                        Return False
                    End If
                End If
            End If
        Next
    End Function

    '============ Funktionen der Startparameter================
    Public Sub ExecuteParameter()
        Try
            ' Index 0 is the executable, so 1 and 2 are the two file paths. With no arguments,
            ' Parameter(1) throws, the catch swallows it, and the flag stays False. With one
            ' argument, Pfad is set and Parameter(2) throws before the flag is set, so the prompts
            ' run and replace Pfad.
            Dim Parameter() As String = System.Environment.GetCommandLineArgs()

            If Parameter(1) <> Nothing Then
                Pfad = Parameter(1)
                Pfad2 = Parameter(2)
                boolUsingParams = True
            Else
                boolUsingParams = False
            End If

        Catch ex As Exception
        End Try
    End Sub

#End Region

#Region "CHAT_SYSTEM"

    ''' <summary>
    ''' Sends the message to every connection whose group has NOT. If none of them is connected, the
    ''' message is lost, because unlike SendToMonitor nothing is stored.
    ''' </summary>
    Public Sub Report(ByVal _Message As String)
        For Each con As NewConnection In ConnectionList
            If isAllowed("NOT", con.Group) Then
                SendToOneClient(2, con, _Message)
            End If
        Next
    End Sub
    ''' <summary>
    ''' Sends to every connection with ID "0000", and always adds the message to Protocol as well. A
    ''' monitor that is online now will therefore see it again in the replay at its next login.
    ''' </summary>
    Public Sub SendToMonitor(ByVal _Message As String)
        For Each con As NewConnection In ConnectionList
            If con.ID = "0000" Then
                SendToOneClient(2, con, _Message)
            End If
        Next
        Protocol.Add(_Message)
    End Sub

    ''' <summary>
    ''' Skips the excluded nick and every account whose "bann" value is exactly "True". A failed
    ''' write is swallowed for that client only, so the others still get the message. Cleanup of the
    ''' failed connection happens in its own reading thread.
    ''' </summary>
    Private Sub SendToAllClients(ByVal s As String, Optional ByVal exclude As String = "")
        'Sendet an alle clients, die nicht gebannt sind
        For Each c As NewConnection In ConnectionList
            If c.Nick <> exclude AndAlso iniUser.Sections.Item("bann").KeyValues(c.ID).Value <> "True" Then
                Try
                    c.wStream.WriteLine(s) 'Sende s an c
                    c.wStream.Flush() 'Sender flushen
                Catch 'write failed -> Client offline...n

                End Try
            End If
        Next
    End Sub

#End Region

    ''' <summary>
    ''' MTR users get "/v/newmute/nick" when a mute starts and "/v/delmute/nick" when the user
    ''' reports back with |active|.
    ''' </summary>
    Public Sub SendToAllMuteTimers(ByVal Mute As Boolean, ByVal Muteuser As String)
        For Each con As NewConnection In ConnectionList
            If isAllowed("MTR", con.Group) Then
                Select Case Mute
                    Case True
                        SendToOneClient(0, con, "/newmute/" & Muteuser)
                    Case False
                        SendToOneClient(0, con, "/delmute/" & Muteuser)
                End Select

            End If
        Next
    End Sub

#Region "CONNECTION"

    Public Sub SendToOneClient(ByVal Type As Integer, ByVal c As NewConnection, ByVal s As String, Optional ByVal sender As String = "")
        If Type = 0 Then '-> Vba
            Try
                c.wStream.WriteLine("/v" & s) 'Sende s an c
                c.wStream.Flush() 'Sender flushen
            Catch 'write failed -> Client offline...n

            End Try
        End If
        If Type = 1 Then '-> ENG
            Try
                c.wStream.WriteLine("@" & s & "@" & sender) 'Sende s an c
                c.wStream.Flush() 'Sender flushen
            Catch 'write failed -> Client offline...n

            End Try
        End If
        If Type = 2 Then '-> Dialogue Cool UP
            Try
                c.wStream.WriteLine(s) 'Sende s an c
                c.wStream.Flush() 'Sender flushen
            Catch 'write failed -> Client offline...n

            End Try
        End If
    End Sub

    ''' <summary>
    ''' Returns the first connection in the current list with this exact nick. When none matches,
    ''' the function ends without Return and yields Nothing.
    ''' </summary>
    Public Function GetConnection(ByVal _nick As String) As NewConnection

        For Each c As NewConnection In ConnectionList
            If c.Nick = _nick Then
                Return c
            End If
        Next

    End Function

#End Region
End Module
