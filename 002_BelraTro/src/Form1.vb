Imports System
Imports System.Security.Cryptography
Imports System.Net.Sockets
Imports System.Threading
Imports System.Runtime.InteropServices
Imports System.Text
Imports System.Diagnostics
Imports System.IO

Public Class Form1

    ''' <summary>
    ''' Hashes the UTF-8 bytes of input and writes each byte as two lowercase hex digits, so a
    ''' 16-byte MD5 digest becomes a 32-character string.
    ''' </summary>
    Public Shared Function GetMd5Hash(ByVal md5Hash As MD5, ByVal input As String) As String
        Dim data As Byte() = md5Hash.ComputeHash(Encoding.UTF8.GetBytes(input))
        Dim sBuilder As New StringBuilder()
        For i As Integer = 0 To data.Length - 1
            sBuilder.Append(data(i).ToString("x2"))
        Next
        Return sBuilder.ToString()
    End Function

    ''' <summary>
    ''' Switches between the banned view and the normal chat views. "Start" hides this form,
    ''' MainWindow and the online list and shows maybanned. "Stop" shows MainWindow and the list
    ''' again but leaves this form hidden. "Request" sends /brequest to the server. Any other
    ''' command does nothing.
    ''' </summary>
    Public Sub TreatBan(Command As String)
        Select Case Command
            Case "Start"
                Me.Hide()
                MainWindow.Hide()
                maybanned.Show()
                onlinelist.Hide()
            Case "Stop"
                maybanned.Hide()
                MainWindow.Show()
                onlinelist.Show()
            Case "Request"
                streamw.WriteLine("/brequest")
                streamw.Flush()
        End Select
    End Sub

    ''' <summary>
    ''' Colour scheme whose getBackground result drives the background of this form and the Timer2
    ''' flashing. RefreshAllColors stores the chosen accent in PrismaAkzent.
    ''' </summary>
    Public SchemeBase As New Scheme
    Public PrismaAkzent As Scheme.Akzent
    ''' <summary>
    ''' Light panel colour, used only when the scheme background is exactly Color.White.
    ''' </summary>
    Dim Panel3Hell As Color = Color.FromArgb(236, 240, 241) '#ecf0f1
    ''' <summary>
    ''' Pairs a tip text with a number, so that a server line "/-tipp -N" can look the text up by
    ''' number.
    ''' </summary>
    Public Structure Tipp
        Public TippText As String
        Public TippNumber As Integer
    End Structure
    ''' <summary>
    ''' Fills Tipplist with entries numbered 0 to 10, where entry 0 has empty text. Form1_Shown
    ''' calls it once. A second call would append a second set with the same numbers.
    ''' </summary>
    Public Sub CreateTipps()
        '
        Dim TippNULL As New Tipp
        TippNULL.TippNumber = 0
        TippNULL.TippText = ""
        Tipplist.Add(TippNULL)
        '
        Dim Tipp0 As New Tipp
        Tipp0.TippNumber = 1
        Tipp0.TippText = "" & ChrW(&HE113) & " Du bist Admin?" & vbNewLine & "Sieh dir die Befehle an: /?"
        Tipplist.Add(Tipp0)
        '
        Dim Tipp1 As New Tipp
        Tipp1.TippNumber = 2
        Tipp1.TippText = "" & ChrW(&HE125) & " Wer ist online?" & vbNewLine & "/who"
        Tipplist.Add(Tipp1)
        '
        Dim Tipp2 As New Tipp
        Tipp2.TippNumber = 3
        Tipp2.TippText = "" & ChrW(&HE144) & "? Lokale Befehle" & vbNewLine & "\?"
        Tipplist.Add(Tipp2)
        '
        Dim Tipp3 As New Tipp
        Tipp3.TippNumber = 4
        Tipp3.TippText = "Dieser Chat wurde von" & vbNewLine & "Cydeza Daltanix entwickelt."
        Tipplist.Add(Tipp3)
        '
        Dim Tipp4 As New Tipp
        Tipp4.TippNumber = 5
        Tipp4.TippText = "" & ChrW(&HE113) & " Lust auf Überraschungen?" & vbNewLine & "call=159753"
        Tipplist.Add(Tipp4)
        '
        Dim Tipp5 As New Tipp
        Tipp5.TippNumber = 6
        Tipp5.TippText = "" & ChrW(&HE120) & " Keinen Bock auf NSA?" & vbNewLine & "\pn"
        Tipplist.Add(Tipp5)
        '
        Dim Tipp6 As New Tipp
        Tipp6.TippNumber = 7
        Tipp6.TippText = "" & ChrW(&HE110) & " Die selbe Nachricht?" & vbNewLine & "Drück 'Pfeil nach oben'"
        Tipplist.Add(Tipp6)
        '
        Dim Tipp7 As New Tipp
        Tipp7.TippNumber = 8
        Tipp7.TippText = "" & ChrW(&HE129) & " Du möchtest Benachrichtigungen?" & vbNewLine & "AN: \cfg nfy on     AUS: \cfg nfy off"
        Tipplist.Add(Tipp7)
        '
        Dim Tipp8 As New Tipp
        Tipp8.TippNumber = 9
        Tipp8.TippText = "" & ChrW(&HE182) & " Jemand kommt?" & vbNewLine & "Im Eingabefeld: 'F3'"
        Tipplist.Add(Tipp8)
        '
        Dim Tipp9 As New Tipp
        Tipp9.TippNumber = 10
        Tipp9.TippText = "" & ChrW(&HE170) & " Emoticons " & ChrW(&HE209) & vbNewLine & ":) | '' | (y) | (Y)"
        Tipplist.Add(Tipp9)
        '
    End Sub
    ''' <summary>
    ''' Shows the selectuser dialog modally and returns whatever selecteduser holds once it closes.
    ''' This form never assigns selecteduser itself.
    ''' </summary>
    Public Function GetUser() As String
        selectuser.ShowDialog()
        Return selecteduser
    End Function

    ''' <summary>
    ''' Handles one server line on the UI thread, because Listen calls it through Invoke. An
    ''' exception thrown here, for example from Integer.Parse or from a missing split field, travels
    ''' back through Invoke into Listen, whose Catch exits the application. Lines "/i " and "/ipn "
    ''' are checked before the ElseIf chain. After that, the first matching prefix in the chain
    ''' wins, so the order of the branches matters. Each branch that runs is followed by the
    ''' selection style reset and the balloon check, unless it returned early.
    ''' </summary>
    Private Sub AddItem(ByVal received As String)
        If received <> String.Empty Then
            Dim msg As String = received
            ' Shows an info popup unless the sender is this user. After "/i " is removed the
            ' fields are split on §. Field 0 is ignored, and field 1 is the tag, field 2 the
            ' sender and field 3 the text. There is no Return here, so the shortened msg then goes
            ' on through the dispatch chain below.
            If msg.StartsWith("/i ") Then
                msg = msg.Remove(0, 3)
                Dim infoTag As String = msg.Split("§"c)(1)
                Dim infoSender As String = msg.Split("§"c)(2)
                Dim infoText As String = msg.Split("§"c)(3)
                If infoSender <> myname Then NewMessage.Initiate("Neue Nachricht von " & infoSender, infoText)
            End If
            ' Handles an incoming private message "/ipn x|sender|text". It writes the message in
            ' gray to both chat views and raises a popup. The Return skips the style reset and the
            ' balloon logic at the end.
            If msg.StartsWith("/ipn ") Then
                msg = msg.Remove(0, 5)
                Dim ipnText As String = msg.Split("|"c)(2)
                Dim ipnSender As String = msg.Split("|"c)(1)
                Conversation.SelectionColor = Color.Gray
                Conversation.AppendText(ipnSender & " > Dich: " & ipnText & vbNewLine)
                MainWindow.Conversation.SelectionColor = Color.Gray
                MainWindow.AppendToRTB(ipnSender & " > Dich: " & ipnText & vbNewLine)
                NewMessage.Initiate("Neue private Nachricht von " & ipnSender, ipnText)
                Return
            End If

            ' The server has accepted the login, so the chat view and the input box are enabled.
            If msg = "/v/success" Then
                Conversation.Enabled = True
                ClientWritten.Enabled = True
            ElseIf msg.StartsWith("/flash|") Then
                If msg.Split("|"c)(1) = "start" Then
                    Timer2.Start()
                Else
                    Timer2.Stop()
                    whiteBG = True
                    Me.BackColor = SchemeBase.getBackground()
                    Conversation.BackColor = SchemeBase.getBackground()
                End If
            ElseIf msg.StartsWith("/mq|") Then
                Dim mqCommand As String = msg.Remove(0, 4)
                If mqCommand = "stop" Then
                    MainWindow.ShowTime()
                ElseIf mqCommand.StartsWith("flow|") Then
                    MainWindow.NewStatusMessage(mqCommand.Split("|"c)(1).Replace("%N", myname).Replace("%T", Now.Hour & ":" & Now.Minute).Replace("%D", Today.ToShortDateString()), False, MainWindow.SchemeBase.getAkzentByName(mqCommand.Split("|"c)(2)))
                ElseIf mqCommand.StartsWith("loop|") Then
                    MainWindow.NewStatusMessage(mqCommand.Split("|"c)(1).Replace("%N", myname).Replace("%T", Now.Hour & ":" & Now.Minute).Replace("%D", Today.ToShortDateString()), True, MainWindow.SchemeBase.getAkzentByName(mqCommand.Split("|"c)(2)))
                ElseIf mqCommand.StartsWith("perm|") Then
                    MainWindow.NewStatusPersistentMessage(mqCommand.Split("|"c)(1).Replace("%N", myname).Replace("%T", Now.Hour & ":" & Now.Minute).Replace("%D", Today.ToShortDateString()), MainWindow.SchemeBase.getAkzentByName(mqCommand.Split("|"c)(2)))
                End If
            ElseIf msg.StartsWith("--slf|") Then
                Dim slfCommand As String = msg.Remove(0, 6)
                If slfCommand.StartsWith("START|") Then
                    Dim slfNames As New List(Of String)
                    ' The names follow "START|" as §-separated fields. The loop reads them from
                    ' the last one back to field 1. For example, "START|§a§b" leaves "§a§b", the
                    ' count is 2, and the list becomes ["b", "a"]. Field 0, the text before the
                    ' first §, is never read.
                    Dim slfCount As Integer = StringCount(slfCommand.Remove(0, 6), "§", StringComparison.CurrentCultureIgnoreCase)
                    Do While slfCount <> 0
                        slfNames.Add(slfCommand.Remove(0, 6).Split("§"c)(slfCount))
                        slfCount = slfCount - 1
                    Loop
                    slf.Names.Clear()
                    slf.Names.AddRange(slfNames)
                    slf.StartGame(slfNames)
                ElseIf slfCommand.StartsWith("ROUNDS|") Then
                    ' "ROUNDS|n": the seven-character prefix is removed and the rest must be a
                    ' plain integer.
                    slf.SetRounds(Integer.Parse(slfCommand.Remove(0, 7)))
                ElseIf slfCommand.StartsWith("NEXT|") Then
                    ' "NEXT|int|text|int": the fields are passed in order to SetNextRound.
                    slf.SetNextRound(Integer.Parse(slfCommand.Split("|"c)(1)), slfCommand.Split("|"c)(2), Integer.Parse(slfCommand.Split("|"c)(3)))
                ElseIf slfCommand = "END" Then
                    slf.StopGame()
                ElseIf slfCommand.StartsWith("VAL|") Then
                    Dim slfAnswers As New List(Of String)
                    Dim answerCount As Integer = StringCount(slfCommand.Remove(0, 4), "§", StringComparison.CurrentCultureIgnoreCase)
                    Do While answerCount <> 0
                        slfAnswers.Add(slfCommand.Remove(0, 4).Split("§"c)(answerCount))
                        answerCount = answerCount - 1
                    Loop
                    slf.NameAnswers.Clear()
                    slf.NameAnswers.AddRange(slfAnswers)
                    slf.EndPoints(slfAnswers)
                End If
            ElseIf msg.StartsWith("#") Then
                Dim stateUser As String = msg.Split("#"c)(1)
                Dim stateValue As Integer = Integer.Parse(msg.Split("#"c)(2))
                If stateUser = myname AndAlso stateValue = 6 Then
                    If userparam.StartsWith("A") Then
                        Me.SendToBack()
                        WindowState = FormWindowState.Minimized
                        ShowInTaskbar = False
                    End If
                    onlinelist.WindowState = FormWindowState.Minimized
                    onlinelist.ShowInTaskbar = False
                ElseIf stateUser = myname AndAlso stateValue = 1 Then
                    If userparam.StartsWith("A") Then
                        Me.BringToFront()
                        WindowState = FormWindowState.Normal
                        ShowInTaskbar = True
                    End If
                    onlinelist.WindowState = FormWindowState.Normal
                    onlinelist.ShowInTaskbar = True
                End If
                ' Jump list items are rebuilt as new JumpTask copies, and only the task whose
                ' title equals the user name gets a new icon. The list is then cleared, refilled
                ' and applied. The loop treats every item as a JumpTask, which holds because this
                ' file adds only JumpTasks to JL.
                Dim newTasks As New List(Of System.Windows.Shell.JumpTask)
                For Each oldTask As System.Windows.Shell.JumpTask In JL.JumpItems
                    Dim newTask As New System.Windows.Shell.JumpTask
                    newTask.Title = oldTask.Title
                    newTask.CustomCategory = oldTask.CustomCategory
                    newTask.IconResourcePath = oldTask.IconResourcePath
                    newTask.Arguments = oldTask.Arguments
                    newTask.ApplicationPath = oldTask.ApplicationPath
                    If oldTask.Title = stateUser Then
                        Select Case stateValue
                            Case 0
                                ' The icons are .ico files in the current user's application data
                                ' folder, one file per state code.
                                newTask.IconResourcePath = My.Computer.FileSystem.SpecialDirectories.CurrentUserApplicationData & "\offline.ico"
                            Case 1
                                newTask.IconResourcePath = My.Computer.FileSystem.SpecialDirectories.CurrentUserApplicationData & "\online.ico"
                            Case 2
                                newTask.IconResourcePath = My.Computer.FileSystem.SpecialDirectories.CurrentUserApplicationData & "\playing.ico"
                            Case 3
                                newTask.IconResourcePath = My.Computer.FileSystem.SpecialDirectories.CurrentUserApplicationData & "\inactive.ico"
                            Case 4
                                newTask.IconResourcePath = My.Computer.FileSystem.SpecialDirectories.CurrentUserApplicationData & "\muted.ico"
                            Case 5
                                newTask.IconResourcePath = My.Computer.FileSystem.SpecialDirectories.CurrentUserApplicationData & "\banned.ico"
                            Case 6
                                newTask.IconResourcePath = My.Computer.FileSystem.SpecialDirectories.CurrentUserApplicationData & "\hidden.ico"
                        End Select
                    End If
                    newTasks.Add(newTask)
                Next
                JL.JumpItems.Clear()
                JL.JumpItems.AddRange(newTasks)
                JL.Apply()
                onlinelist.WindowState = FormWindowState.Normal
                showList = True
                onlinelist.changeState(stateUser, stateValue)
            ElseIf msg.StartsWith("/v/list/") Then
                ' Reads the admin flag from "/v/list/<value>". Splitting on "/" gives "", "v",
                ' "list", value, so the value is field 3. CBool accepts True or False text and
                ' numbers.
                Me.amIAnAdmin = CBool(msg.Split("/"c)(3))
            ElseIf msg.StartsWith("/v/newmute/") Then
                ' The user name is field 3 of "/v/newmute/<name>". The same layout is used by
                ' "/v/delmute/".
                onlinelist.startMute(msg.Split("/"c)(3))
            ElseIf msg.StartsWith("/v/delmute/") Then
                onlinelist.stopMute(msg.Split("/"c)(3))
            ElseIf msg.StartsWith("/w") Then
                welcome = msg.Remove(0, 3)
                statuslabel.ForeColor = Color.Orange
                statuslabel.Text = ChrW(&HE10F) & " " & welcome.Replace(welcome.Split(" "c)(3), "")
                Me.myname = welcome.Split(" "c)(3)
                NotifyIcon1.ShowBalloonTip(15000, "Willkommen im S!Prisma", "S!Prisma (c) 2014 Cydeza K.", ToolTipIcon.Info)
                FirstMenu.Hide()
                onlinelist.Show()
                If userparam.StartsWith("A") Then
                    ' The online list sits 388 px right of this form for "A" users and 500 px
                    ' right of MainWindow otherwise. Form1_LocationChanged and several branches
                    ' below repeat the same rule.
                    onlinelist.Location = New Point(Location.X + 388, Location.Y)
                Else
                    onlinelist.Location = New Point(MainWindow.Location.X + 500, MainWindow.Location.Y)
                End If
            ElseIf msg = "loginfailed" Then
                MessageBox.Show("Das Passwort stimmt nicht." & vbNewLine & "Dies führt zu einer Verwarnung!", "Fehler", MessageBoxButtons.OK, MessageBoxIcon.Error)
                Close()
            ElseIf msg = "/v/dex" Then
                Me.Hide()
                If MessageBox.Show("Ihre Anmeldedaten sind nicht korrekt.", "S!Prisma", MessageBoxButtons.RetryCancel, MessageBoxIcon.Error) = Windows.Forms.DialogResult.Retry Then
                    Application.Restart()
                Else
                    Application.Exit()
                End If
            ElseIf msg.StartsWith("WWW") Then
                statuslabel.ForeColor = Color.Orange
                statuslabel.Text = ChrW(&HE10F) & " " & msg.Remove(0, 3)
                MainWindow.NewStatusMessage(msg.Remove(0, 3), False, Scheme.Akzent.Orange)
                NotifyIcon1.ShowBalloonTip(15000, "Willkommen bei S!Prisma", msg.Remove(0, 3), ToolTipIcon.Info)
                Dim returnedUser As String = msg.Remove(0, 3).Split(" "c)(0)
                onlinelist.changeState(returnedUser, 1)
                onlinelist.removeTime(returnedUser)
                onlinelist.WindowState = FormWindowState.Normal
                showList = True
                If userparam.StartsWith("A") Then
                    onlinelist.Location = New Point(Location.X + 388, Location.Y)
                Else
                    onlinelist.Location = New Point(MainWindow.Location.X + 500, MainWindow.Location.Y)
                End If
            ElseIf msg.StartsWith("[GAME]") Then
                onlinelist.changeState(msg.Split(" "c)(1).Trim("ᴧ"c, "₀"c, "⁞"c), 2)
                onlinelist.changeState(msg.Split(" "c)(5).Trim("ᴧ"c, "₀"c, "⁞"c), 2)
                onlinelist.WindowState = FormWindowState.Normal
                showList = True
                If userparam.StartsWith("A") Then
                    onlinelist.Location = New Point(Location.X + 388, Location.Y)
                Else
                    onlinelist.Location = New Point(MainWindow.Location.X + 500, MainWindow.Location.Y)
                End If
            ElseIf msg.StartsWith("[UNGAME]") Then
                onlinelist.changeState(msg.Split(" "c)(1), 1)
                onlinelist.WindowState = FormWindowState.Normal
                showList = True
                If userparam.StartsWith("A") Then
                    onlinelist.Location = New Point(Location.X + 388, Location.Y)
                Else
                    onlinelist.Location = New Point(MainWindow.Location.X + 500, MainWindow.Location.Y)
                End If
            ElseIf msg.StartsWith("[REQUEST]") Then
                Conversation.SelectionColor = Color.Blue
                Conversation.AppendText(msg & vbNewLine)
                MainWindow.Conversation.SelectionColor = Color.Blue
                MainWindow.AppendToRTB(msg & vbNewLine)
                lastmessage = msg
                showni = True
            ElseIf msg.StartsWith("[!]") Then
                statuslabel.ForeColor = Color.Red
                statuslabel.Text = ChrW(&HE171) & msg.Remove(0, 3)
                MainWindow.NewStatusMessage(msg.Remove(0, 3), False, Scheme.Akzent.WP_Red)
            ElseIf msg = "/v/mute" Then
                mutetime = 0
                allownormal = False
                Timer1.Start()
                onlinelist.changeState(myname, 4)
                Conversation.SelectionColor = Color.Red
                Conversation.AppendText("Du wurdest für 1 Min. gemutet" & vbNewLine & "Lokale Commands funktionieren noch" & vbNewLine & "Ebenfalls /mrequest als Demute-Anfrage" & vbNewLine)
                MainWindow.Conversation.SelectionColor = Color.Red
                MainWindow.Conversation.AppendText("Du wurdest für 1 Min. gemutet" & vbNewLine)
                MainWindow.Conversation.SelectionColor = Color.RoyalBlue
                MainWindow.AppendToRTB("Benutze ᴧᴬ/mrequest⁞ als Demute-Request.")
            ElseIf msg = "/v/bann" Then
                TreatBan("Start")
            ElseIf msg = "/v/debann" Then
                TreatBan("Stop")
            ElseIf msg = "/v/demute" Then
                mutetime = 58
                onlinelist.changeState(myname, 1)
            ElseIf msg = "/v/warn" Then
                Conversation.SelectionColor = Color.Red
                Conversation.AppendText("Du wurdest verwarnt" & vbNewLine)
                lastmessage = "Du wurdest verwarnt"
                showni = True
            ElseIf msg = "/v/show" Then
                WindowState = FormWindowState.Normal
                ShowInTaskbar = True
                statuslabel.ForeColor = Color.RoyalBlue
                statuslabel.Text = "[SERVER] Der Chat ist wieder sichtbar " & ChrW(&HE18C)
            ElseIf msg = "/v/kick" Then
                MessageBox.Show("Du wurdest gekickt.", "Disconnection", MessageBoxButtons.OK, MessageBoxIcon.Error)
                streamw.Close()
                streamr.Close()
                stream.Close()
                client.Close()
                Application.Exit()
            ElseIf msg = "openpex" Then
                pex.Show()
            ElseIf msg.StartsWith("$pex") Then
                Dim pexCommand As String = msg.Remove(0, 5)
                If pexCommand.StartsWith("info") Then
                    pex.Conversation.AppendText("Username/ID: " & pexCommand.Remove(0, 5).Split(" "c)(0) & vbNewLine)
                    pex.Conversation.AppendText("Passwort: " & pexCommand.Remove(0, 5).Split(" "c)(1) & vbNewLine)
                    pex.Conversation.AppendText("Gruppe: " & pexCommand.Remove(0, 5).Split(" "c)(2) & vbNewLine)
                    pex.Conversation.SelectionColor = Color.FromName(pexCommand.Remove(0, 5).Split(" "c)(3).Replace(" ", ""))
                    pex.Conversation.AppendText("Farbe: " & pexCommand.Remove(0, 5).Split(" "c)(3) & vbNewLine & vbNewLine)
                    pex.Conversation.SelectionColor = MainWindow.SchemeBase.getAkzent(Scheme.Akzent.Foreground)
                ElseIf pexCommand.StartsWith("group") Then
                    pex.Conversation.AppendText("Der User " & pexCommand.Remove(0, 6).Split(" "c)(0) & " ist jetzt " & pexCommand.Remove(0, 6).Split(" "c)(1) & vbNewLine & vbNewLine)
                ElseIf pexCommand.StartsWith("color") Then
                    pex.Conversation.SelectionColor = Color.FromName(pexCommand.Remove(0, 6).Split(" "c)(1).Replace(" ", ""))
                    pex.Conversation.AppendText("Der User " & pexCommand.Remove(0, 6).Split(" "c)(0) & " hat jetzt die Farbe " & pexCommand.Remove(0, 6).Split(" "c)(1) & vbNewLine & vbNewLine)
                    pex.Conversation.SelectionColor = MainWindow.SchemeBase.getAkzent(Scheme.Akzent.Foreground)
                End If
            ElseIf msg.StartsWith("//lbalken") Then
                lbalken.Show()
                lbalken.SetEnemie(msg.Remove(0, 10))
            ElseIf msg.StartsWith("--lrace") AndAlso Not msg.StartsWith("--lrace-end") Then
                lbalken.SubmitPoint(CInt(msg.Remove(0, 8)))
            ElseIf msg.StartsWith("--lrace-end") Then
                lbalken.EndMatch()
            ElseIf msg.StartsWith("file§") Then
                Dim fileData As String = msg.Split("§"c)(2)
                Dim fileName As String = msg.Split("§"c)(1)
                Dim fileExtension As String = msg.Split("§"c)(3)
                Dim fileSender As String = msg.Split("§"c)(4)
                sendFiles.NewFile(fileName, fileSender, filecounter, fileExtension)
                Conversation.AppendText("[FILE] " & fileName & " gesendet von " & fileSender & ". File-Nummer ist " & filecounter & vbNewLine)
                Conversation.AppendText("Zum Speichern: /save <NR>" & vbNewLine)
                MainWindow.AppendToRTB("[FILE] ᴧᴬ" & fileSender & "⁞ hat eine " & fileExtension.Remove(0, 1) & "-Datei (ᴧᴬ" & fileName & "⁞) gesendet." & vbNewLine)
                filecounter = filecounter + 1
                files.Add(fileData)
            ElseIf msg.StartsWith("update§") Then
                updateavailable.desc = msg.Split("§"c)(1)
                updateavailable._file = msg.Split("§"c)(2)
                updateavailable.ShowDialog()
                Me.Hide()
            ElseIf msg = "updatesuccess" Then
                updateuploadfinished.PictureBox1.Image = My.Resources.upload_done
                updateuploadfinished.messagecase = 1
                updateuploadfinished.ShowDialog()
            ElseIf msg.StartsWith("/r") Then
                rString = msg.Remove(0, 2)
                If rString.StartsWith("[§]") Then
                    statuslabel.ForeColor = Color.Red
                    statuslabel.Text = rString
                    MainWindow.NewStatusMessage(rString, False, Scheme.Akzent.WP_Red)
                Else
                    Conversation.SelectionColor = Color.Red
                    Conversation.AppendText(rString & vbNewLine)
                    MainWindow.Conversation.SelectionColor = Color.Red
                    MainWindow.AppendToRTB(rString & vbNewLine)
                End If
                lastmessage = rString
                showni = True
            ElseIf msg.StartsWith("/pn") Then
                Dim pnText As String = msg.Split("|"c)(2)
                Dim pnSender As String = msg.Split("|"c)(1)
                Conversation.SelectionColor = Color.Gray
                Conversation.AppendText(pnSender & " > Dich:" & pnText & vbNewLine)
                MainWindow.Conversation.SelectionColor = Color.Gray
                MainWindow.AppendToRTB(pnSender & " > Dich:" & pnText & vbNewLine)
                showni = True
            ElseIf msg.StartsWith("/apnsend") Then
                Dim apnText As String = msg.Split("|"c)(2)
                Dim apnReceiver As String = msg.Split("|"c)(1)
                Conversation.SelectionColor = Color.DarkGray
                Conversation.AppendText("Du > " & apnReceiver & ": " & apnText & vbNewLine)
                MainWindow.Conversation.SelectionColor = Color.DarkGray
                MainWindow.AppendToRTB("Du > " & apnReceiver & ": " & apnText & vbNewLine)
            ElseIf msg.StartsWith("/y") Then
                yString = msg.Remove(0, 2)
                Conversation.SelectionColor = Color.Yellow
                Conversation.AppendText(yString & vbNewLine)
                MainWindow.Conversation.SelectionColor = Color.Yellow
                MainWindow.AppendToRTB(yString & vbNewLine)
                lastmessage = yString
                showni = True
            ElseIf msg.StartsWith("/g") Then
                gString = msg.Remove(0, 2)
                Conversation.SelectionColor = Color.Green
                Conversation.AppendText(gString & vbNewLine)
                MainWindow.Conversation.SelectionColor = Color.Green
                MainWindow.AppendToRTB(gString & vbNewLine)
                lastmessage = gString
                showni = True
            ElseIf msg.StartsWith("[SERVER]") Then
                If msg = "[SERVER]: Benutzen sie bitte /vshow." Then
                    statuslabel.ForeColor = Color.RoyalBlue
                    statuslabel.Text = msg & " " & ChrW(&HE171)
                ElseIf msg = "[SERVER] You are the session-root!" Then
                    Conversation.SelectionColor = Color.RoyalBlue
                    Conversation.AppendText(msg & vbNewLine)
                    MainWindow.Conversation.SelectionColor = Color.RoyalBlue
                    MainWindow.AppendToRTB(msg & vbNewLine)
                    ' Records that the server named this client the session root.
                    amITheRoot = True
                ElseIf msg.Contains("gemutet") Then
                    Dim mutedUser As String = msg.Split(" "c)(2).Trim("ᴧ"c, "₀"c, "⁞"c)
                    Conversation.SelectionColor = Color.RoyalBlue
                    Conversation.AppendText(msg & vbNewLine)
                    MainWindow.Conversation.SelectionColor = Color.RoyalBlue
                    MainWindow.AppendToRTB(msg & vbNewLine)
                    onlinelist.WindowState = FormWindowState.Normal
                    showList = True
                    onlinelist.changeState(mutedUser, 4)
                ElseIf msg.Contains("wieder da") Then
                    Dim backUser As String = msg.Split(" "c)(2).Trim("ᴧ"c, "₀"c, "⁞"c)
                    Conversation.SelectionColor = Color.RoyalBlue
                    Conversation.AppendText(msg & vbNewLine)
                    MainWindow.Conversation.SelectionColor = Color.RoyalBlue
                    MainWindow.AppendToRTB(msg & vbNewLine)
                    onlinelist.WindowState = FormWindowState.Normal
                    showList = True
                    onlinelist.changeState(backUser, 1)
                    onlinelist.removeTime(backUser)
                Else
                    Conversation.SelectionColor = Color.RoyalBlue
                    Conversation.AppendText(msg & vbNewLine)
                    MainWindow.Conversation.SelectionColor = Color.RoyalBlue
                    MainWindow.AppendToRTB(msg & vbNewLine)
                End If
                lastmessage = msg
                showni = True
            ElseIf msg.StartsWith("[§]") Then
                statuslabel.ForeColor = Color.RoyalBlue
                statuslabel.Text = msg & " " & ChrW(&HE10A)
                MainWindow.NewStatusMessage(msg, False, Scheme.Akzent.WP_Cobalt)
                lastmessage = msg
                showni = True
            ElseIf msg.StartsWith("/msg") Then
                Dim msgIcon As String = msg.Split("|"c)(1)
                Dim msgTitle As String = msg.Split("|"c)(2)
                Dim msgText As String = msg.Split("|"c)(3)
                Select Case msgIcon
                    Case "Leer"
                        MessageBox.Show(msgText, msgTitle, MessageBoxButtons.OK, MessageBoxIcon.None)
                    Case "Frage"
                        MessageBox.Show(msgText, msgTitle, MessageBoxButtons.YesNo, MessageBoxIcon.Question)
                    Case "Warnung"
                        MessageBox.Show(msgText, msgTitle, MessageBoxButtons.OK, MessageBoxIcon.Warning)
                    Case "Error"
                        MessageBox.Show(msgText, msgTitle, MessageBoxButtons.OK, MessageBoxIcon.Error)
                    Case "Info"
                        MessageBox.Show(msgText, msgTitle, MessageBoxButtons.OK, MessageBoxIcon.Information)
                End Select
            ElseIf msg.StartsWith("[?]") Then
                Conversation.SelectionColor = Color.Orange
                Conversation.AppendText(msg & vbNewLine)
                MainWindow.Conversation.SelectionColor = Color.Orange
                MainWindow.Conversation.AppendText(msg & vbNewLine)
                lastmessage = msg
                showni = True
            ElseIf msg.StartsWith("[SUDO]") Then
                Conversation.SelectionColor = Color.Brown
                Conversation.AppendText(msg & vbNewLine)
                MainWindow.Conversation.SelectionColor = Color.Brown
                MainWindow.AppendToRTB(msg & vbNewLine)
                lastmessage = msg
                showni = True
            ElseIf msg.StartsWith("/-tipp -") Then
                For Each entry As Tipp In Tipplist
                    If entry.TippNumber = CInt(msg.Remove(0, 8)) Then
                        statuslabel.ForeColor = Color.Red
                        statuslabel.Text = entry.TippText
                    End If
                Next
            ElseIf msg = "/cls" Then
                Conversation.Text = ""
                MainWindow.Conversation.Text = ""
                statuslabel.ForeColor = Color.RoyalBlue
                statuslabel.Text = "[SERVER] Der Chat wurde geleert " & ChrW(&HE107)
                MainWindow.NewStatusMessage("[SERVER] Der Chat wurde geleert", False, Scheme.Akzent.WP_Cobalt)
            ElseIf msg.StartsWith("setUsers") Then
                Dim userList As New List(Of String)
                Dim userCount As Integer = StringCount(msg, "§", StringComparison.CurrentCultureIgnoreCase)
                Do While userCount <> 0
                    userList.Add(msg.Split("§"c)(userCount))
                    userCount = userCount - 1
                Loop
                selectuser.ComboBox1.Items.Clear()
                For Each userName As String In userList
                    selectuser.ComboBox1.Items.Add(userName)
                Next
                pn.receiver.Items.Clear()
                For Each userName As String In userList
                    pn.receiver.Items.Add(userName)
                Next
                Home.lbx_useronline.Items.Clear()
                For Each userName As String In userList
                    Home.lbx_useronline.Items.Add(userName)
                Next
            ElseIf msg.StartsWith("setNames") Then
                Dim nameList As New List(Of String)
                Dim nameCount As Integer = StringCount(msg, "§", StringComparison.CurrentCultureIgnoreCase)
                Do While nameCount <> 0
                    nameList.Add(msg.Split("§"c)(nameCount))
                    nameCount = nameCount - 1
                Loop
                onlinelist.listOfNames.Clear()
                For Each nameEntry As String In nameList
                    onlinelist.listOfNames.Add(nameEntry)
                Next
            ElseIf msg.StartsWith("setStates") Then
                If Not doneusers Then
                    ' "setStates" is nine characters. What remains starts with § and carries one
                    ' integer per following field.
                    Dim statesLine As String = msg.Remove(0, 9)
                    Dim stateList As New List(Of Integer)
                    Dim stateCount As Integer = StringCount(statesLine, "§", StringComparison.CurrentCultureIgnoreCase)
                    Do While stateCount <> 0
                        stateList.Add(Integer.Parse(statesLine.Split("§"c)(stateCount)))
                        stateCount = stateCount - 1
                    Loop
                    onlinelist.listOfStates.Clear()
                    For Each stateEntry As Integer In stateList
                        onlinelist.listOfStates.Add(stateEntry)
                    Next
                    onlinelist.setUsers()
                    JL = New System.Windows.Shell.JumpList
                    Dim gamesTask As New System.Windows.Shell.JumpTask
                    gamesTask.Title = "Spiele"
                    gamesTask.IconResourcePath = ""
                    gamesTask.ApplicationPath = Application.ExecutablePath
                    gamesTask.Arguments = "-1"
                    gamesTask.IconResourcePath = ""
                    Dim sendFileTask As New System.Windows.Shell.JumpTask
                    sendFileTask.Title = "Datei versenden"
                    sendFileTask.ApplicationPath = Application.ExecutablePath
                    sendFileTask.Arguments = "-2"
                    sendFileTask.IconResourcePath = ""
                    Dim toggleListTask As New System.Windows.Shell.JumpTask
                    toggleListTask.Title = "Userliste ein/ausblenden"
                    toggleListTask.ApplicationPath = Application.ExecutablePath
                    toggleListTask.Arguments = "-3"
                    toggleListTask.IconResourcePath = ""
                    For Each listName As String In onlinelist.listOfNames
                        Dim userTask As New System.Windows.Shell.JumpTask
                        ' The state is found by the name's position in listOfNames. If a name
                        ' appears twice, IndexOf returns the first position for both.
                        Select Case stateList(onlinelist.listOfNames.IndexOf(listName))
                            Case 0
                                userTask.IconResourcePath = My.Computer.FileSystem.SpecialDirectories.CurrentUserApplicationData & "\offline.ico"
                            Case 1
                                userTask.IconResourcePath = My.Computer.FileSystem.SpecialDirectories.CurrentUserApplicationData & "\online.ico"
                            Case 2
                                userTask.IconResourcePath = My.Computer.FileSystem.SpecialDirectories.CurrentUserApplicationData & "\playing.ico"
                            Case 3
                                userTask.IconResourcePath = My.Computer.FileSystem.SpecialDirectories.CurrentUserApplicationData & "\inactive.ico"
                            Case 4
                                userTask.IconResourcePath = My.Computer.FileSystem.SpecialDirectories.CurrentUserApplicationData & "\muted.ico"
                            Case 5
                                userTask.IconResourcePath = My.Computer.FileSystem.SpecialDirectories.CurrentUserApplicationData & "\banned.ico"
                            Case 6
                                userTask.IconResourcePath = My.Computer.FileSystem.SpecialDirectories.CurrentUserApplicationData & "\hidden.ico"
                        End Select
                        userTask.CustomCategory = "User"
                        userTask.Title = listName
                        JL.JumpItems.Add(userTask)
                    Next
                    JL.JumpItems.Add(gamesTask)
                    JL.JumpItems.Add(sendFileTask)
                    JL.JumpItems.Add(toggleListTask)
                    JL.Apply()
                Else
                    Dim updatedTasks As New List(Of System.Windows.Shell.JumpTask)
                    For Each existingTask As System.Windows.Shell.JumpTask In JL.JumpItems
                        Dim copiedTask As New System.Windows.Shell.JumpTask
                        copiedTask.Title = existingTask.Title
                        copiedTask.CustomCategory = existingTask.CustomCategory
                        copiedTask.Arguments = existingTask.Arguments
                        copiedTask.ApplicationPath = existingTask.ApplicationPath
                        For Each knownName As String In onlinelist.listOfNames
                            If knownName = copiedTask.Title Then
                                Select Case onlinelist.listOfStates(onlinelist.listOfNames.IndexOf(knownName))
                                    Case 0
                                        copiedTask.IconResourcePath = My.Computer.FileSystem.SpecialDirectories.CurrentUserApplicationData & "\offline.ico"
                                    Case 1
                                        copiedTask.IconResourcePath = My.Computer.FileSystem.SpecialDirectories.CurrentUserApplicationData & "\online.ico"
                                    Case 2
                                        copiedTask.IconResourcePath = My.Computer.FileSystem.SpecialDirectories.CurrentUserApplicationData & "\playing.ico"
                                    Case 3
                                        copiedTask.IconResourcePath = My.Computer.FileSystem.SpecialDirectories.CurrentUserApplicationData & "\inactive.ico"
                                    Case 4
                                        copiedTask.IconResourcePath = My.Computer.FileSystem.SpecialDirectories.CurrentUserApplicationData & "\muted.ico"
                                    Case 5
                                        copiedTask.IconResourcePath = My.Computer.FileSystem.SpecialDirectories.CurrentUserApplicationData & "\banned.ico"
                                    Case 6
                                        copiedTask.IconResourcePath = My.Computer.FileSystem.SpecialDirectories.CurrentUserApplicationData & "\hidden.ico"
                                End Select
                            End If
                        Next
                        updatedTasks.Add(copiedTask)
                    Next
                    JL.JumpItems.Clear()
                    JL.JumpItems.AddRange(updatedTasks)
                    JL.Apply()
                End If
            ElseIf msg.StartsWith("[<]") Then
                Dim leftUser As String = msg.Split(" "c)(1).Trim("ᴧ"c, "₀"c, "⁞"c)
                onlinelist.changeState(leftUser, 0)
                onlinelist.changeTime(leftUser)
                onlinelist.WindowState = FormWindowState.Normal
                If userparam.StartsWith("A") Then
                    onlinelist.Location = New Point(Location.X + 388, Location.Y)
                Else
                    onlinelist.Location = New Point(MainWindow.Location.X + 500, MainWindow.Location.Y)
                End If
                Conversation.SelectionColor = Color.Red
                Conversation.AppendText(msg & vbNewLine)
                MainWindow.Conversation.SelectionColor = Color.Red
                MainWindow.AppendToRTB(msg & vbNewLine)
            ElseIf msg.StartsWith("setRooms") Then
                Dim roomList As New List(Of String)
                Dim roomCount As Integer = StringCount(msg, "§", StringComparison.CurrentCultureIgnoreCase)
                Do While roomCount <> 0
                    roomList.Add(msg.Split("§"c)(roomCount))
                    roomCount = roomCount - 1
                Loop
                For Each room As String In roomList
                    rooms.Conversation.AppendText(room & vbNewLine)
                Next
            ElseIf msg.StartsWith("!§") Then
                Dim nameColor As String = msg.Split("§"c)(1)
                Dim senderName As String = msg.Split("§"c)(2)
                Dim messageText As String = msg.Split("§"c)(3)
                If Not listOfIgnored.Exists(Function(ignored) senderName.Contains(ignored)) Then
                    Conversation.SelectionColor = Color.FromName(nameColor)
                    Conversation.AppendText(senderName)
                    Conversation.SelectionColor = MainWindow.SchemeBase.getAkzent(Scheme.Akzent.Foreground)
                    Conversation.AppendText(messageText & vbNewLine)
                    MainWindow.AppendNameToRtb(senderName, Color.FromName(nameColor))
                    MainWindow.Conversation.SelectionColor = MainWindow.SchemeBase.getAkzent(Scheme.Akzent.Foreground)
                    MainWindow.AppendToRTB(messageText & vbNewLine)
                End If
            Else
                Conversation.SelectionColor = MainWindow.SchemeBase.getAkzent(Scheme.Akzent.Foreground)
                Conversation.AppendText(msg & vbNewLine)
                MainWindow.Conversation.SelectionColor = MainWindow.SchemeBase.getAkzent(Scheme.Akzent.Foreground)
                MainWindow.AppendToRTB(msg.Replace("<b>", "ᴮ").Replace("<i>", "ᴵ") & vbNewLine)
            End If

            ' Resets the selection font and colour so the next appended text starts in the default
            ' style. Any failure here is ignored.
            Try
                Conversation.SelectionFont = ChatFont.GetInstance(10.0F, FontStyle.Regular)
                Conversation.SelectionColor = MainWindow.SchemeBase.getAkzent(Scheme.Akzent.Foreground)
                MainWindow.Conversation.SelectionFont = ChatFont.GetInstance(10.0F, FontStyle.Regular)
                MainWindow.Conversation.SelectionColor = MainWindow.SchemeBase.getAkzent(Scheme.Akzent.Foreground)
            Catch
            End Try

            ' A balloon appears only while this form lacks focus and notifications are on
            ' (allowi). Lines starting with this user's nick never trigger one. If no balloon is
            ' shown, showni stays True, so a later unfocused line can show the stored lastmessage.
            If Not Me.Focused Then
                If allowi Then
                    If msg.StartsWith(nick) Then
                    ElseIf showni Then
                        NotifyIcon1.ShowBalloonTip(15000, "Neue Nachricht", lastmessage, ToolTipIcon.Info)
                        showni = False
                    End If
                End If
            End If
        End If
    End Sub

    Public ip As String
    Public userparam As String
    ''' <summary>
    ''' The stream, writer and reader are created in Form1_Shown. They stay Nothing if connecting
    ''' fails, and every sender writes through streamw.
    ''' </summary>
    Public stream As NetworkStream
    Public streamw As StreamWriter
    Public streamr As StreamReader
    Public client As New TcpClient
    ''' <summary>
    ''' The thread is tied to Listen when the form is constructed and started once in Form1_Shown. A
    ''' Thread object cannot be started twice.
    ''' </summary>
    Public connection_thread As New Thread(AddressOf Listen)
    ''' <summary>
    ''' Shared across all Form1 instances. After Form1_Shown, password holds the SHA-1 hex string,
    ''' not the typed password.
    ''' </summary>
    Public Shared nick, password As String
    Public rString, yString, gString As String
    ''' <summary>
    ''' Seconds counted by Timer1 during a mute. The remaining time is 60 - mutetime.
    ''' </summary>
    Public mutetime As Integer
    Public welcome As String
    Public last As String = ""
    ''' <summary>
    ''' False while muted, which makes TreatInput drop everything except /mrequest.
    ''' </summary>
    Public allownormal As Boolean = True
    ''' <summary>
    ''' Process names edited in lock mode with +NAME and -NAME. Form1_Shown seeds it with one entry.
    ''' </summary>
    Public toDelete As New List(Of String)
    Public lockmode As Boolean = False
    Public listOfIgnored As New List(Of String)
    Public gamemode As String = ""
    Public whiteBG As Boolean = True
    Public amIAnAdmin As Boolean = False
    Public amITheRoot As Boolean = False
    Public doneusers As Boolean = False
    Public showList As Boolean = True
    ''' <summary>
    ''' Sent-message history, newest last and without duplicates. listindex counts steps back from
    ''' the end, and 0 means no history entry is selected.
    ''' </summary>
    Public whativewritten As New List(Of String)
    Public listindex As Integer = 0
    Public thisBlue As Color = Color.FromArgb(37, 76, 115)
    Public filecounter As Integer = 0
    Public myname As String
    Public files As New List(Of String)
    Public lastmessage As String
    ''' <summary>
    ''' showni marks that lastmessage should be shown as a balloon. allowi is the notification
    ''' switch set by \cfg nfy on/off.
    ''' </summary>
    Public showni As Boolean
    Public allowi As Boolean = False
    Public selecteduser As String
    Public isDebug As Boolean = False
    Private Tipplist As New List(Of Tipp)

    Public Const Author As String = "Cydeza Daltanix"
    Public Const Version As String = "8"
    ''' <summary>
    ''' Current taskbar jump list, replaced by CreateJumplist and by the first setStates.
    ''' </summary>
    Dim JL As System.Windows.Shell.JumpList
    Private Declare Function GetForegroundWindow Lib "user32" Alias "GetForegroundWindow" () As Long
    Private Declare Function MoveWindow Lib "user32" Alias "MoveWindow" (ByVal hwnd As Long, ByVal x As Long, ByVal y As Long, ByVal nWidth As Long, ByVal nHeight As Long, ByVal bRepaint As Long) As Long
    Private Declare Sub keybd_event Lib "user32" Alias "keybd_event" (ByVal bVk As Byte, ByVal bScan As Byte, ByVal dwFlags As Long, ByVal dwExtraInfo As Long)
    Const KEYEVENTF_KEYUP = &H2
    Const VK_WIN = 91
    ''' <summary>
    ''' Delegate type used by Listen to marshal AddItem onto the UI thread.
    ''' </summary>
    Public Delegate Sub DAddItem(s As String)

    ''' <summary>
    ''' Counts occurrences of Find by searching again from one character after each hit, so
    ''' overlapping matches count: "aaa" with "aa" gives 2. Nothing or an empty Find returns -1.
    ''' With "§", "setUsers§a§b" gives 2, the number of fields after field 0.
    ''' </summary>
    Public Function StringCount(ByVal Text As String, ByVal Find As String, ByVal CompareType As System.StringComparison) As Integer
        If IsNothing(Find) OrElse Find.Length = 0 Then Return -1

        Dim Count As Integer = 0
        Dim Index As Integer = -1

        Do
            Index = Text.IndexOf(Find, Index + 1, CompareType)
            If Index >= 0 Then Count += 1
        Loop While Index >= 0

        Return Count
    End Function

    ''' <summary>
    ''' On close, the jump list is replaced by one task, "connect to ip", that relaunches the
    ''' executable with "ip nick . False". The local JL shadows the field. The application data
    ''' subfolder is then deleted recursively, ignoring errors. If any close call in the outer Try
    ''' throws, for instance because the connection was never opened, the remaining closes and
    ''' Application.Exit are skipped silently.
    ''' </summary>
    Private Sub Form1_FormClosed(ByVal sender As System.Object, ByVal e As System.Windows.Forms.FormClosedEventArgs) Handles Me.FormClosed
        Dim JL = New System.Windows.Shell.JumpList

        Dim JT2 = New System.Windows.Shell.JumpTask
        JT2.Title = "Verbinden mit " + ip
        JT2.IconResourcePath = ""
        JT2.CustomCategory = "S!Prisma 8"
        JT2.ApplicationPath = Application.ExecutablePath
        JT2.Arguments = ip + " " + nick + " . False"

        JL.JumpItems.Add(JT2)
        JL.Apply()
        onlinelist.Close()

        Try
            Try
                IO.Directory.Delete(Environment.GetFolderPath(System.Environment.SpecialFolder.ApplicationData) + "\QUAVARIA Software\", True)
            Catch
            End Try
            streamw.Close()
            streamr.Close()
            stream.Close()
            client.Close()
            Application.Exit()
        Catch

        End Try
    End Sub

    ''' <summary>
    ''' Only stores the values and opens no connection. A leading "A" is stripped from the nick but
    ''' kept in userparam, which selects the layout elsewhere: "Abc" gives nick "bc" and userparam
    ''' "Abc". Any exception, such as from a Nothing username, is swallowed.
    ''' </summary>
    Public Sub Connect(ByVal serverip As String, ByVal username As String, ByVal pw As String)
        Try
            ip = serverip
            If username.StartsWith("A") Then
                nick = username.Remove(0, 1)
            Else
                nick = username
            End If
            userparam = username
            password = pw
        Catch ex As Exception
        End Try
    End Sub

    ''' <summary>
    ''' "A" users work in this form. All others get MainWindow shown here, and this form hidden at
    ''' the end of Form1_Shown.
    ''' </summary>
    Private Sub Form1_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        FirstMenu.Hide()
        If Not userparam.StartsWith("A") Then MainWindow.Show()
        Form4.Hide()
        statuslabel.Font = ChatFont.GetInstance(10.0F, FontStyle.Regular)
        Conversation.Font = ChatFont.GetInstance(10.0F, FontStyle.Regular)
        MainWindow.Conversation.Font = ChatFont.GetInstance(10.0F, FontStyle.Regular)
    End Sub


    ''' <summary>
    ''' Keeps the online list next to the active chat window whenever this form moves.
    ''' </summary>
    Private Sub Form1_LocationChanged(sender As Object, e As System.EventArgs) Handles Me.LocationChanged
        If userparam.StartsWith("A") Then
            onlinelist.Location = New Point(Location.X + 388, ((Location).Y))
        Else
            onlinelist.Location = New Point(MainWindow.Location.X + 500, ((MainWindow.Location).Y))

        End If
    End Sub

    ''' <summary>
    ''' Applies the scheme background to the form and chat view. The panel gets the light colour on
    ''' a white background and the graphite accent otherwise.
    ''' </summary>
    Public Sub RefreshAllColors(ByVal NewAkzent As Scheme.Akzent)
        PrismaAkzent = NewAkzent
        Me.BackColor = SchemeBase.getBackground()
        Conversation.BackColor = SchemeBase.getBackground()
        If SchemeBase.getBackground = Color.White Then
            Panel3.BackColor = Panel3Hell
        Else
            Panel3.BackColor = SchemeBase.getAkzent(Scheme.Akzent.iP5n_Graphite)
        End If

    End Sub

    ''' <summary>
    ''' Connects to the given ip on port 41100. Listen starts before the login line is sent, so the
    ''' server's reply is read. The password is hashed with SHA-1 over Encoding.Default bytes, and
    ''' BitConverter formats the 20 bytes as uppercase pairs joined by "-" (59 characters). The
    ''' login line is nick:hash:Version. If any step fails, an error box is shown and the
    ''' application restarts, unless isDebug is set.
    ''' </summary>
    Private Sub Form1_Shown(sender As Object, e As EventArgs) Handles Me.Shown
        Try
            client.Connect(ip, 41100)
            stream = client.GetStream()
            streamw = New StreamWriter(stream)
            streamr = New StreamReader(stream)
            connection_thread.Start()
            Dim Sha = New SHA1CryptoServiceProvider
            password = BitConverter.ToString(Sha.ComputeHash(Encoding.[Default].GetBytes(password)))

            streamw.WriteLine(nick & ":" & password & ":" & Version)
            streamw.Flush()
            CreateTipps()
            PaintItemBorder(ClientWritten, thisBlue)
            toDelete.Add("OUTLOOK")
            RefreshAllColors(Scheme.Akzent.SP_JTurn)
        Catch ex As Exception
            MessageBox.Show("Es konnte keine Verbindung hergestellt werden!", "Fehler", MessageBoxButtons.OK, MessageBoxIcon.Error)
            If Not (isDebug) Then
                Application.Restart()
            Else

            End If
        End Try
        Me.Text = "S!Prisma 8"
        CreateJumplist()
        ' Mono raises MainWindow.Shown, which hides this window, before this window is shown.
        If Not userparam.StartsWith("A") Then Me.Hide()
    End Sub

    ''' <summary>
    ''' Runs on connection_thread. A Nothing from ReadLine means the server closed the stream, so
    ''' the application exits. Invoke blocks until AddItem has finished on the UI thread, so lines
    ''' are processed one at a time and in order, and any exception in that work also exits the
    ''' application.
    ''' </summary>
    Private Sub Listen()
        While client.Connected
            Try
                Dim received As String = streamr.ReadLine
                If received Is Nothing Then
                    Application.Exit()
                    Exit While
                End If
                Invoke(New DAddItem(AddressOf AddItem), received)
            Catch
                Application.Exit()
            End Try
        End While
    End Sub

    ''' <summary>
    ''' Enter submits through TreatInput. Up and Down walk the history. With history [a, b, c], Up
    ''' shows c, then b, then a. A fourth Up moves listindex back to 3 and keeps "a". Down from "a"
    ''' shows b, and Down at index 1 resets to 0 and clears the box.
    ''' </summary>
    Private Sub ClientWritten_KeyDown(sender As Object, e As KeyEventArgs) Handles ClientWritten.KeyDown
        With ClientWritten
            Select Case e.KeyCode
                Case Keys.Enter
                    TreatInput(.Text)
                    listindex = 0
                Case Keys.Up
                    listindex = listindex + 1
                    If whativewritten.Count >= listindex Then
                        ClientWritten.Text = whativewritten.Item(whativewritten.Count - listindex)
                    Else
                        listindex = listindex - 1
                    End If
                Case Keys.Down
                    listindex = listindex - 1
                    If listindex <= whativewritten.Count AndAlso listindex > 0 Then
                        ClientWritten.Text = whativewritten.Item(whativewritten.Count - listindex)
                    Else
                        listindex = 0
                        ClientWritten.Clear()
                    End If
                ' F3 asks the server to close all windows (/closeall). F1 inserts a chosen user
                ' name, and errors from that dialog are ignored.
                Case Keys.F3
                    streamw.WriteLine("/closeall")
                    streamw.Flush()
                Case Keys.F1
                    Try
                        ClientWritten.AppendText(GetUser())
                    Catch ex As Exception

                    End Try
                ' Reads the whole file into memory and sends it as one line, file§name§base64§ext.
                ' Base64 text contains neither § nor line breaks, so the line and its fields stay
                ' intact.
                Case Keys.F2
                    Dim OFD As New OpenFileDialog
                    If OFD.ShowDialog = Windows.Forms.DialogResult.OK Then
                        Dim bytes As Byte() = System.IO.File.ReadAllBytes(OFD.FileName)
                        Dim info As New System.IO.FileInfo(OFD.FileName)
                        Dim extension As String = info.Extension
                        Write("file§" & info.Name & "§" & Convert.ToBase64String(bytes) & "§" & extension)
                    End If
                Case Keys.F4
                    sendupdate.ShowDialog()
                Case Keys.F5
                    colors.Show()
                    colors.SetParent("FRM1")
            End Select

            ' Ctrl+G opens the games window, and Ctrl+L toggles the online list with showList
            ' tracking its state. These are checked after the Select, so they run in addition to
            ' it.
            If e.Control AndAlso e.KeyCode = Keys.G Then
                games.Show()
                games.BringToFront()
                ClientWritten.Clear()
            ElseIf e.Control AndAlso e.KeyCode = Keys.L Then
                If showList Then
                    onlinelist.WindowState = FormWindowState.Minimized
                    showList = False
                Else
                    onlinelist.WindowState = FormWindowState.Normal
                    showList = True
                End If
            End If
        End With
    End Sub

    ''' <summary>
    ''' Sends the given text unchanged as one line.
    ''' </summary>
    Public Sub SendPN(ByVal PN As String)
        streamw.WriteLine(PN)
        streamw.Flush()
    End Sub

    ''' <summary>
    ''' Each tick adds one to mutetime and shows the remaining count in the online list. At 60 the
    ''' timer stops, input and normal sending are restored, the user is set back to online and
    ''' |active| is sent to the server.
    ''' </summary>
    Private Sub Timer1_Tick(sender As Object, e As EventArgs) Handles Timer1.Tick
        mutetime = mutetime + 1
        onlinelist.setTime(myname, (60 - mutetime) & " Sek")
        If mutetime = 60 Then
            Timer1.Stop()
            statuslabel.ForeColor = Color.Green
            ClientWritten.Enabled = True
            statuslabel.Text = ChrW(&HE10B) & " Mute aufgehoben"
            MainWindow.NewStatusMessage("Mute aufgehoben", False, Scheme.Akzent.WP_Green)
            allownormal = True
            showList = True
            onlinelist.WindowState = FormWindowState.Normal
            onlinelist.changeState(myname, 1)
            onlinelist.removeTime(myname)
            mutetime = 0
            streamw.WriteLine("|active|")
            streamw.Flush()
        Else

        End If
    End Sub

    Private Sub Conversation_LinkClicked(sender As Object, e As LinkClickedEventArgs) Handles Conversation.LinkClicked
        Dim link As Uri = Nothing
        If Uri.TryCreate(e.LinkText, UriKind.Absolute, link) AndAlso (link.Scheme = Uri.UriSchemeHttp OrElse link.Scheme = Uri.UriSchemeHttps) Then
            System.Diagnostics.Process.Start(e.LinkText)
        ElseIf e.LinkText.StartsWith("www.", StringComparison.OrdinalIgnoreCase) Then
            System.Diagnostics.Process.Start("http://" & e.LinkText)
        End If
    End Sub

    ''' <summary>
    ''' Sends a race point as "--lrace|user|point".
    ''' </summary>
    Public Sub SubmitPoint(ByVal point As Integer, ByVal user As String)
        streamw.WriteLine("--lrace|" & user & "|" & point)
        streamw.Flush()
    End Sub

    Public Sub SubmitTetrisScore(ByVal score As Integer)
        streamw.WriteLine("!tetris|" & score)
        streamw.Flush()
    End Sub

    ''' <summary>
    ''' Writes one line to the server and flushes it at once.
    ''' </summary>
    Public Sub Write(ByVal Text As String)
        streamw.WriteLine(Text)
        streamw.Flush()
    End Sub
    ''' <summary>
    ''' With lockmode off, this handles /save, local commands, or sending. With lockmode on, only
    ''' +NAME, -NAME and /exit are accepted. Mid is 1-based, so Mid(Input, 7) takes the text after
    ''' "/save ": "/save 2" gives 2. The number must be a valid index into files, or nothing
    ''' happens.
    ''' </summary>
    Public Sub TreatInput(ByVal Input As String)
        If lockmode = False Then
            If Input.StartsWith("/save") Then
                Dim SFD As New SaveFileDialog
                Dim dataToWrite As Byte()
                Dim fileNumber As Integer
                If Not Integer.TryParse(Mid(Input, 7), fileNumber) OrElse fileNumber < 0 OrElse fileNumber >= files.Count Then Return
                dataToWrite = Convert.FromBase64String(files(fileNumber))
                If SFD.ShowDialog = Windows.Forms.DialogResult.OK Then
                    IO.File.WriteAllBytes(SFD.FileName, dataToWrite)
                End If
            Else
                Select Case Input
                    Case "/games"
                        games.Show()
                        games.BringToFront()
                        ClientWritten.Clear()
                    Case "/?S"
                        SPSettings.Show()
                        ClientWritten.Clear()
                    Case "/prismaten"
                        bot_menu.Show()
                        bot_menu.BringToFront()
                        ClientWritten.Clear()
                    Case "/pn", "\pn"
                        pn.ShowDialog()
                        ClientWritten.Clear()
                    Case "\cfg nfy on"
                        allowi = True
                        statuslabel.ForeColor = Color.Green
                        statuslabel.Text = ChrW(&HE129) & " Benachrichtigungen AN"
                        ClientWritten.Clear()
                    Case "\cfg nfy off"
                        allowi = False
                        statuslabel.ForeColor = Color.Red
                        statuslabel.Text = ChrW(&HE129) & " Benachrichtigungen AUS"
                        ClientWritten.Clear()
                    Case "\?"
                        Conversation.SelectionColor = Color.Orange
                        Conversation.AppendText("[?]: \?: Lokale Befehle" & vbNewLine & "[?]: \pn: PN" & vbNewLine & "[?]: \cfg nfy on: Benachrichtigungen an" & vbNewLine & "[?]: \cfg nfy off: Benachrichtigungen aus" & vbNewLine & "[?]: /games: Spiele" & vbNewLine & "[?]: /settings: Einstellungen" & vbNewLine & "[?]: /msghelp: Hilfe zu /msg" & vbNewLine & "[?]: /prismaten: Bots" & vbNewLine & "[?]: /save [NR]: Speichert eine Datei" & vbNewLine)
                        Conversation.SelectionColor = MainWindow.SchemeBase.getAkzent(Scheme.Akzent.Foreground)
                        ClientWritten.Clear()
                    Case "/msghelp"
                        Me.Hide()
                        msgboxhelp.Show()
                    Case "/settings"
                        SPSettings.Show()
                        ClientWritten.Clear()
                        Me.Hide()
                    ' This path reads ClientWritten.Text rather than Input. It therefore sends
                    ' whatever is in the input box, which is the same text when called from the
                    ' Enter key.
                    Case Else
                        If allownormal = False Then
                            If ClientWritten.Text = "/mrequest" Then
                                streamw.WriteLine(ClientWritten.Text)
                                streamw.Flush()
                                last = ClientWritten.Text
                                Conversation.SelectionColor = Color.Orange
                                Conversation.AppendText("You asked for demute." & Environment.NewLine & "An admin will treat your request." & Environment.NewLine)
                                Conversation.SelectionColor = MainWindow.SchemeBase.getAkzent(Scheme.Akzent.Foreground)
                                MainWindow.Conversation.SelectionColor = Color.Orange
                                MainWindow.AppendToRTB("Dein Demute-Request ist eingegangen." & Environment.NewLine)
                                MainWindow.Conversation.SelectionColor = MainWindow.SchemeBase.getAkzent(Scheme.Akzent.Foreground)
                                ClientWritten.Clear()
                            Else
                                statuslabel.ForeColor = Color.Red
                                statuslabel.Text = ChrW(&HE198) & " Du bist noch " & 60 - mutetime & " Sekunden gemutet."
                                ClientWritten.Clear()
                            End If
                        Else
                            ' Sends the text even when it is empty. Non-empty text is moved to the
                            ' end of the history, so repeats are kept only once.
                            streamw.WriteLine(ClientWritten.Text)
                            streamw.Flush()
                            If ClientWritten.Text <> String.Empty Then
                                If whativewritten.Contains(ClientWritten.Text) Then whativewritten.Remove(ClientWritten.Text)
                                whativewritten.Add(ClientWritten.Text)
                            End If
                            ClientWritten.Clear()
                        End If
                End Select
            End If
        Else
            ' "+NAME" adds a process name and "-NAME" removes the first match. Exit For is needed
            ' because changing toDelete during the For Each would throw on the next step.
            If Input.StartsWith("+") Then
                toDelete.Add(Input.Remove(0, 1))
                ClientWritten.Clear()
            ElseIf Input.StartsWith("-") Then
                For Each individualp In toDelete
                    If individualp = Input.Remove(0, 1) Then
                        toDelete.Remove(individualp)
                        ClientWritten.Clear()
                        Exit For
                    End If
                Next
            ElseIf Input = "/exit" Then
                exitLockmode()
            End If
        End If
    End Sub

    ''' <summary>
    ''' Three custom window messages from WindowsMessageHelper open the games window, open the file
    ''' sender or toggle the online list. They are not passed on to the base. All other messages go
    ''' to the default handler.
    ''' </summary>
    Protected Overrides Sub WndProc(ByRef m As System.Windows.Forms.Message)
        If m.Msg = WindowsMessageHelper.Games Then
            games.Show()
            games.BringToFront()
            ClientWritten.Clear()
        ElseIf m.Msg = WindowsMessageHelper.SendFile Then
            sendFiles.Show()
        ElseIf m.Msg = WindowsMessageHelper.ToggleList Then
            If showList Then
                onlinelist.WindowState = FormWindowState.Minimized
                showList = False
            Else
                onlinelist.WindowState = FormWindowState.Normal
                showList = True
            End If
        Else
            MyBase.WndProc(m)
        End If
    End Sub 'WndProc

    ''' <summary>
    ''' Starts the jump list with three fixed tasks that relaunch the executable with arguments -1,
    ''' -2 and -3. The first setStates replaces this list.
    ''' </summary>
    Public Sub CreateJumplist()
        JL = New System.Windows.Shell.JumpList
        Dim JT0 = New System.Windows.Shell.JumpTask
        JT0.Title = "Spiele"
        JT0.ApplicationPath = Application.ExecutablePath
        JT0.Arguments = "-1"
        JT0.IconResourcePath = ""
        Dim JT1 = New System.Windows.Shell.JumpTask
        JT1.Title = "Datei versenden"
        JT1.ApplicationPath = Application.ExecutablePath
        JT1.Arguments = "-2"
        JT1.IconResourcePath = ""
        Dim JT2 = New System.Windows.Shell.JumpTask
        JT2.Title = "Userliste ein/ausblenden"
        JT2.ApplicationPath = Application.ExecutablePath
        JT2.Arguments = "-3"
        JT2.IconResourcePath = ""
        JL.JumpItems.Add(JT0)
        JL.JumpItems.Add(JT1)
        JL.JumpItems.Add(JT2)
        JL.Apply()
    End Sub

    ''' <summary>
    ''' Draws a 2-pixel frame around the control's bounds directly on the form's surface. The
    ''' drawing is not kept, so the next repaint of that area removes it.
    ''' </summary>
    Private Sub PaintItemBorder(ByRef _Control As TextBox, ByVal _Color As System.Drawing.Color)
        Dim G As Graphics = Me.CreateGraphics
        Dim P As Pen = New Pen(_Color, 2)
        G.DrawRectangle(P, New Rectangle(_Control.Location, _Control.Size))
        P.Dispose()
        G.Dispose()
    End Sub
    ''' <summary>
    ''' Turns on lock mode and prints the current toDelete entries, followed by the accepted
    ''' commands.
    ''' </summary>
    Sub activateLockmode()
        lockmode = True
        Conversation.AppendText(vbNewLine & "Gesperrte Prozesse")
        Conversation.AppendText(vbNewLine & "==================")
        For Each individualp As String In toDelete
            Conversation.AppendText(vbNewLine & individualp)
        Next
        Conversation.AppendText(vbNewLine & "==================")
        Conversation.AppendText(vbNewLine & "+<PROZESS>")
        Conversation.AppendText(vbNewLine & "-<PROZESS>")
        Conversation.AppendText(vbNewLine & "/exit")
    End Sub
    ''' <summary>
    ''' Leaves lock mode, reports it, and draws the input border again.
    ''' </summary>
    Sub exitLockmode()
        lockmode = False
        statuslabel.ForeColor = Color.Green
        statuslabel.Text = "Lockblocker-Mode beendet"
        ClientWritten.Clear()
        PaintItemBorder(ClientWritten, thisBlue)
    End Sub

    ''' <summary>
    ''' Each tick swaps between gold and the scheme background, and whiteBG records which one is
    ''' showing.
    ''' </summary>
    Private Sub Timer2_Tick(sender As Object, e As EventArgs) Handles Timer2.Tick
        If whiteBG Then
            Me.BackColor = Color.Gold
            Conversation.BackColor = Color.Gold
            whiteBG = False
        Else
            Me.BackColor = SchemeBase.getBackground
            Conversation.BackColor = SchemeBase.getBackground
            whiteBG = True
        End If
    End Sub

End Class
