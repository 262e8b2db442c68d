Imports System.Text.RegularExpressions
Imports System.IO

Public Class MainWindow


    '■■■■■■■■■■■■■■■■■■■■■■■■■■■■■■

    Public PrismaAkzent As Scheme.Akzent = Scheme.Akzent.SP_JTurn
    Public SchemeBase As New Scheme

    Public str_selectedUser As String

    Dim i As Integer = 0
    Dim codeLength As Integer = 0
    Dim isCode As Boolean = False
    ''' <summary>
    ''' Colours parsed from #RRGGBB codes in the current message. Index n matches the placeholder
    ''' "ᴦn".
    ''' </summary>
    Private colorList As New List(Of System.Drawing.Color)
    Dim bool_entertainment, bool_main, bool_moderation As Boolean

    ''' <summary>
    ''' Applies the current scheme to the window, the menus and the user list. With BackgroundChange
    ''' True, the progress bar on SPSettings is left alone.
    ''' </summary>
    Public Sub Desigual(Optional BackgroundChange As Boolean = False)
        '///Designfunktion

        Label1.ForeColor = SchemeBase.getAkzent(PrismaAkzent)

        Me.BackColor = SchemeBase.getBackground()
        Conversation.BackColor = SchemeBase.getBackground()
        ClientWritten.BackColor = SchemeBase.getBackground()
        ClientWritten.ForeColor = SchemeBase.getAkzent(PrismaAkzent)
        mi_entertainment.BackColor = SchemeBase.getBackground()
        mi_main.BackColor = SchemeBase.getBackground()
        mi_moderation.BackColor = SchemeBase.getBackground()

        onlinelist.Desigual()

        If Not BackgroundChange Then
            SPSettings.ProgressBar1.Maximum = Me.Conversation.Text.Length
        End If

        ' Selects one character at a time, so the cost grows with the length of the conversation.
        ' Text in white or GrayText is recoloured to the foreground accent; other colours are
        ' kept.
        For i As Integer = 0 To Me.Conversation.Text.Length - 1
            Me.Conversation.Select(i, 1)
            ' Compares R, G and B rather than the Color values, because Color equality also
            ' compares the name. SystemColors.GrayText would therefore not equal a plain colour
            ' with the same components.
            If (Me.Conversation.SelectionColor.R = System.Drawing.Color.White.R AndAlso Me.Conversation.SelectionColor.G = System.Drawing.Color.White.G AndAlso Me.Conversation.SelectionColor.B = System.Drawing.Color.White.B) _
                OrElse (Me.Conversation.SelectionColor.R = System.Drawing.SystemColors.GrayText.R AndAlso Me.Conversation.SelectionColor.G = System.Drawing.SystemColors.GrayText.G AndAlso Me.Conversation.SelectionColor.B = System.Drawing.SystemColors.GrayText.B) Then
                Me.Conversation.SelectionColor = SchemeBase.getAkzent(Scheme.Akzent.Foreground)
            End If

            If Not BackgroundChange Then
                SPSettings.ProgressBar1.Increment(1)
            End If
        Next
        Me.Conversation.Select(Me.Conversation.TextLength, 0)

        If Not BackgroundChange Then
            SPSettings.ProgressBar1.Value = 0
        End If



        cms_entertainment.BackColor = SchemeBase.getBackground()
        For Each item As ToolStripMenuItem In cms_entertainment.Items
            item.ForeColor = SchemeBase.getAkzent(PrismaAkzent)
        Next

        cms_main.BackColor = SchemeBase.getBackground()
        For Each item As ToolStripMenuItem In cms_main.Items
            item.ForeColor = SchemeBase.getAkzent(PrismaAkzent)
        Next

        cms_moderation.BackColor = SchemeBase.getBackground()
        For Each item As ToolStripMenuItem In cms_moderation.Items
            item.ForeColor = SchemeBase.getAkzent(PrismaAkzent)
        Next

        cms_textbox.BackColor = SchemeBase.getBackground()
        ' cms_textbox holds separators. OfType skips them, which a plain For Each As
        ' ToolStripMenuItem would fail to cast.
        For Each item As ToolStripMenuItem In cms_textbox.Items.OfType(Of ToolStripMenuItem)()
            item.ForeColor = SchemeBase.getAkzent(PrismaAkzent)
            item.ShowShortcutKeys = False
        Next

    End Sub

    '■■■■■■■■■■■■■■■■■■■■■■■■■■■■■■
    '■■■■■SCROLLLEISTE■■■■
    '■■■■■■■■■■■■■■■■■■■■■■■■■■■■■■

    Private Sub mi_main_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mi_main.Click
        ' Opens the menu just under the 20-pixel label. bool_main keeps the label highlighted
        ' while the menu is open; leaving the menu, not the label, clears it.
        Me.cms_main.Show(mi_main, 0, 21)
        bool_main = True
    End Sub
    Private Sub mi_main_MouseEnter(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mi_main.MouseEnter
        mi_main.BackColor = SchemeBase.getAkzent(PrismaAkzent)
        mi_main.ForeColor = System.Drawing.Color.White
    End Sub
    Private Sub mi_main_MouseLeave(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mi_main.MouseLeave
        If Not bool_main Then
            mi_main.BackColor = SchemeBase.getBackground()
            mi_main.ForeColor = System.Drawing.SystemColors.GrayText
        End If

    End Sub

    Private Sub mi_moderation_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mi_moderation.Click
        ' Non-admins get a red status message instead of the menu.
        If Form1.amIAnAdmin Then
            Me.cms_moderation.Show(mi_moderation, 0, 21)
            bool_moderation = True
        Else
            Me.NewStatusMessage("Du bist nicht authorisiert diese Funktionen zu nutzen.", False, Scheme.Akzent.WP_Red)
        End If

    End Sub
    Private Sub mi_moderation_MouseEnter(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mi_moderation.MouseEnter
        mi_moderation.BackColor = SchemeBase.getAkzent(PrismaAkzent)
        mi_moderation.ForeColor = System.Drawing.Color.White
    End Sub
    Private Sub mi_moderation_MouseLeave(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mi_moderation.MouseLeave
        If Not bool_moderation Then
            mi_moderation.BackColor = SchemeBase.getBackground()
            mi_moderation.ForeColor = System.Drawing.SystemColors.GrayText
        End If
    End Sub

    Private Sub mi_entertainment_MouseEnter(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mi_entertainment.MouseEnter
        mi_entertainment.BackColor = SchemeBase.getAkzent(PrismaAkzent)
        mi_entertainment.ForeColor = System.Drawing.Color.White
    End Sub
    Private Sub mi_entertainment_MouseLeave(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mi_entertainment.MouseLeave
        If Not bool_entertainment Then
            mi_entertainment.BackColor = SchemeBase.getBackground()
            mi_entertainment.ForeColor = System.Drawing.SystemColors.GrayText
        End If
    End Sub

    '■■■■■■■■■■■■■■■■■■■■■■■■■■■■■■
    '■■■■■MAINWINDOW■■■■
    '■■■■■■■■■■■■■■■■■■■■■■■■■■■■■■

    Private Sub MainWindow_FormClosed(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosedEventArgs) Handles Me.FormClosed

        ' Adds a jump list task that starts this executable again, with the server address and
        ' nick from Form1 as arguments.
        Dim JumpList1 As New System.Windows.Shell.JumpList
        Dim JumpItem = New System.Windows.Shell.JumpTask

        JumpItem.Title = "Verbinden mit " & Form1.ip
        JumpItem.IconResourcePath = ""
        JumpItem.CustomCategory = "S!Prisma 8"
        JumpItem.ApplicationPath = Application.ExecutablePath
        JumpItem.Arguments = Form1.ip & " " & Form1.nick & " . False"
        JumpList1.JumpItems.Add(JumpItem)
        JumpList1.Apply()

        onlinelist.Close()

        Try

            Try
                ' This folder under AppData is deleted with its contents. A failure here is
                ' ignored, so the connection is still closed.
                System.IO.Directory.Delete(Environment.GetFolderPath(Environment.SpecialFolder.ApplicationData) & "\QUAVARIA Software\", True)
            Catch ex As Exception
            End Try

            ' The writer and reader are closed before the stream and the client. If any of these
            ' throws, the remaining closes and Application.Exit are skipped.
            Form1.streamw.Close()
            Form1.streamr.Close()
            Form1.stream.Close()
            Form1.client.Close()

            Application.Exit()
        Catch
        End Try


    End Sub


    Private Sub MainWindow_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load

        SchemeBase.setBackground(False)
        ' Passing True leaves the SPSettings progress bar alone.
        Me.Desigual(True)
        ' The opening banner scrolls once, then the clock takes over.
        bool_loopInfo = False

        Form1.Hide()



    End Sub

    Private Sub mi_entertainment_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mi_entertainment.Click
        Me.cms_entertainment.Show(mi_entertainment, 0, 21)
        bool_entertainment = True
    End Sub
    Private Sub cms_entertainment_MouseLeave(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cms_entertainment.MouseLeave
        cms_entertainment.Close()
        bool_entertainment = False
        mi_entertainment.BackColor = SchemeBase.getBackground()
        mi_entertainment.ForeColor = System.Drawing.SystemColors.GrayText

    End Sub
    Private Sub cms_main_MouseLeave(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cms_main.MouseLeave
        cms_main.Close()
        bool_main = False
        mi_main.BackColor = SchemeBase.getBackground()
        mi_main.ForeColor = System.Drawing.SystemColors.GrayText
    End Sub
    Private Sub cms_moderation_MouseLeave(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cms_moderation.MouseLeave
        cms_moderation.Close()
        bool_moderation = False
        mi_moderation.BackColor = SchemeBase.getBackground()
        mi_moderation.ForeColor = System.Drawing.SystemColors.GrayText
    End Sub

    Private Sub tsmi_einstellungen_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tsmi_einstellungen.Click
        SPSettings.Show()
    End Sub

    '■■■■■■■■■■■■■■■■■■■■■■■■■■■■■■
    '■■■■■NACHRICHTEN■■■■■■
    '■■■■■■■■■■■■■■■■■■■■■■■■■■■■■■

    Private Sub ClientWritten_KeyDown(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles ClientWritten.KeyDown
        With Me.ClientWritten
            Select Case e.KeyCode
                Case Keys.Enter 'Wenn Enter gedrückt wird übergib Text an Program
                    TreatInput(.Text)
                    ' Reset so that the next Up starts from the newest entry.
                    Form1.listindex = 0
                ' listindex counts back from the newest entry, where 1 is the last item. With
                ' three entries, Up shows items 2, 1 and 0; a fourth press exceeds Count and is
                ' undone.
                Case Keys.Up
                    Form1.listindex += 1
                    If Form1.whativewritten.Count >= Form1.listindex Then
                        Me.ClientWritten.Text = Form1.whativewritten.Item(Form1.whativewritten.Count - Form1.listindex)
                    Else
                        Form1.listindex -= 1
                    End If
                Case Keys.Down
                    ' Moving below 1 leaves the history: the index resets and the box is emptied.
                    Form1.listindex -= 1
                    If Form1.listindex <= Form1.whativewritten.Count AndAlso Form1.listindex > 0 Then
                        Me.ClientWritten.Text = Form1.whativewritten.Item(Form1.whativewritten.Count - Form1.listindex)
                    Else
                        Form1.listindex = 0
                        Me.ClientWritten.Clear()
                    End If
                Case Keys.F2
                    Dim opf As New OpenFileDialog
                    If opf.ShowDialog = Windows.Forms.DialogResult.OK Then
                        Dim Bytes() As Byte = File.ReadAllBytes(opf.FileName)
                        Dim fileInfo As New IO.FileInfo(opf.FileName)
                        Dim format As String = fileInfo.Extension

                        ' Fields are separated by "§": the file name, the content as Base64, then the
                        ' extension, which FileInfo returns with its leading dot. The whole file is
                        ' read into memory first.
                        Form1.Write("file§" & fileInfo.Name & "§" & Convert.ToBase64String(Bytes) & "§" & format)
                    End If
                Case Keys.F4
                    sendupdate.ShowDialog()
            End Select
            If e.Control AndAlso e.KeyCode = Keys.G Then
                games.Show()
                games.BringToFront()
                Me.ClientWritten.Clear()
            ElseIf e.Control AndAlso e.KeyCode = Keys.L Then
                If Form1.showList Then
                    onlinelist.WindowState = FormWindowState.Minimized
                    Form1.showList = False
                Else
                    onlinelist.WindowState = FormWindowState.Normal
                    Form1.showList = True
                End If
            End If
        End With
    End Sub

    ''' <summary>
    ''' Runs a local command or sends the text. Besides Input, the muted and normal paths read
    ''' ClientWritten.Text; when called from the Enter key, both are the same.
    ''' </summary>
    Sub TreatInput(Input As String)
        If Input.StartsWith("/save") Then
            Dim opf As New SaveFileDialog
            ' Mid(Input, 7) skips "/save" and the one character after it, so "/save 2" reads index
            ' 2 from Form1.files. A missing, non-numeric or unknown index saves nothing.
            Dim fileindex As Integer
            If Not Int32.TryParse(Mid(Input, 7), fileindex) OrElse fileindex < 0 OrElse fileindex >= Form1.files.Count Then Return
            Dim fileasbytes() As Byte = Convert.FromBase64String(Form1.files.Item(fileindex))
            If opf.ShowDialog = Windows.Forms.DialogResult.OK Then
                File.WriteAllBytes(opf.FileName, fileasbytes)
            End If

        Else
            Select Case Input
                Case "/games"
                    games.Show()
                    games.BringToFront()
                    Me.ClientWritten.Clear()
                Case "/prismaten"
                    bot_menu.Show()
                    bot_menu.BringToFront()
                    Me.ClientWritten.Clear()
                Case "/msghelp"
                    Me.Hide()
                    msgboxhelp.Show()
                Case Else
                    ' While muted, only "/mrequest" is sent. Anything else is dropped, and a
                    ' countdown of 60 minus Form1.mutetime seconds is shown.
                    If Not Form1.allownormal Then
                        If Me.ClientWritten.Text = "/mrequest" Then
                            Form1.Write(Me.ClientWritten.Text)
                            Form1.last = Me.ClientWritten.Text
                            Me.Conversation.SelectionColor = System.Drawing.Color.Orange
                            Me.Conversation.AppendText("Du hast um Demute gebeten." & vbCrLf & "Ein Admin wird sich nun um deinen Antrag kümmern." & vbCrLf)
                            Me.Conversation.SelectionColor = System.Drawing.SystemColors.GrayText
                            Me.ClientWritten.Clear()
                        Else
                            Form1.statuslabel.ForeColor = System.Drawing.Color.Red
                            Form1.statuslabel.Text = ChrW(&HE198) & " Du bist noch " & 60 - Form1.mutetime & " Sekunden gemutet."
                            Me.NewStatusMessage("Du bist noch " & 60 - Form1.mutetime & " Sekunden gemutet.", False, Scheme.Akzent.WP_Red)
                            Me.ClientWritten.Clear()
                        End If
                    Else
                        ' This is sent before the history update, so empty text is still sent but
                        ' not stored.
                        Form1.Write(Me.ClientWritten.Text)

                        If Me.ClientWritten.Text <> String.Empty Then
                            ' Removing before adding keeps one copy of each line, with the most
                            ' recent at the end where Up finds it first.
                            If Form1.whativewritten.Contains(Me.ClientWritten.Text) Then
                                Form1.whativewritten.Remove(Me.ClientWritten.Text)
                            End If
                            Form1.whativewritten.Add(Me.ClientWritten.Text)
                        End If
                        Me.ClientWritten.Clear()
                    End If
            End Select
        End If
    End Sub

    '■■■■■■■■■■■■■■■■■■■■■■■■■■■■■■
    '■■■■■TIMER■■■■■
    '■■■■■■■■■■■■■■■■■■■■■■■■■■■■■■

    Dim int_scrollIndex As Integer
    Dim str_extraSpace As String = " "
    Dim bool_Time As Boolean = True
    Dim str_nonScrollText As String
    Dim akz_nonScrollColor As Scheme.Akzent

    Private Sub tmr_Marquee1_Tick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tmr_Marquee1.Tick
        Dim length As Integer
        If Me.Label1.Text = "" Then
            Me.Label1.Text = "    "
        End If
        ' The padding holds one str_extraSpace per banner character. It frames the banner on both
        ' sides and replaces each "$" inside it as a gap.
        Dim extrabuilder As New System.Text.StringBuilder(str_bannerText.Length * str_extraSpace.Length)
        For i As Integer = 0 To str_bannerText.Length - 1
            extrabuilder.Append(str_extraSpace)
        Next
        Dim strExtra As String = extrabuilder.ToString()
        ' The label is rebuilt from str_bannerText on every tick, because the previous tick left
        ' only a slice in it. For "Hallo" this gives 2 + 5 + 5 + 5 + 2 = 19 characters.
        Me.Label1.Text = "  " + strExtra + str_bannerText.Replace("$", strExtra) + strExtra + "  "
        int_scrollIndex += 1
        length = Me.Label1.Text.Length - int_scrollIndex
        ' The visible slice is a quarter of the padded text. For 19 characters the slice is
        ' CInt(4.75) = 5. The index wraps to 0 once fewer than 4.75 characters remain, which
        ' happens at 15, so the last slice taken is Substring(14, 5).
        If length < (Me.Label1.Text.Length / 4.0) Then
            int_scrollIndex = 0
            ' A looping message restarts from the beginning; any other message hands over to the
            ' clock timer.
            If bool_loopInfo Then
            Else
                tmr_Marquee1.Stop()
                tmr_Marquee2.Start()

            End If
        End If
        Me.Label1.Text = Me.Label1.Text.Substring(int_scrollIndex, CInt(Me.Label1.Text.Length / 4.0))

    End Sub

    Dim int_waitTime As Integer = 15
    Dim int_doneTime As Integer
    Dim bool_loopInfo As Boolean = True
    Dim bool_oneInfo As Boolean = True

    Private Sub tmr_Marquee2_Tick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tmr_Marquee2.Tick
        ' tmr_Marquee2 ticks once per second, so an int_waitTime of 15 means about 15 seconds.
        If bool_Time Then

            Label1.ForeColor = SchemeBase.getAkzent(PrismaAkzent)
            int_doneTime += 1
            Dim minute As String = Now.Minute.ToString
            Dim hour As String = Now.Hour.ToString

            ' Pads to two digits, so 9:05 shows as "09:05".
            If minute.Length < 2 Then
                minute = "0" & minute
            End If

            If hour.Length < 2 Then
                hour = "0" & hour
            End If

            ' Odd ticks show a space instead of the colon, so the separator blinks.
            If Not int_doneTime Mod 2 = 0 Then
                Label1.Text = Today.ToShortDateString & " " & hour & " " & minute
            Else
                Label1.Text = Today.ToShortDateString & " " & hour & ":" & minute
            End If

            If int_doneTime >= int_waitTime Then
                int_doneTime = 0
                ' bool_oneInfo starts True. While it stays True, the clock keeps running after the
                ' wait instead of returning to the marquee.
                If Not bool_oneInfo Then
                    tmr_Marquee1.Start()
                    tmr_Marquee2.Stop()
                End If
            End If


        Else
            ' Shows the text from NewStatusPersistentMessage in place of the clock, with the same
            ' wait and hand-over.
            Label1.ForeColor = SchemeBase.getAkzent(akz_nonScrollColor)
            int_doneTime += 1
            Label1.Text = str_nonScrollText

            If int_doneTime >= int_waitTime Then
                int_doneTime = 0
                If Not bool_oneInfo Then
                    tmr_Marquee1.Start()
                    tmr_Marquee2.Stop()
                End If
            End If
        End If
    End Sub

    '■■■■■■■■■■■■■■■■■■■■■■■■■■■■■■
    '■■■■■KLICKS■■■■■■
    '■■■■■■■■■■■■■■■■■■■■■■■■■■■■■■

    Private Sub ToolStripMenuItem1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ToolStripMenuItem1.Click
        TetrisGame.Show()
        TetrisGame.BringToFront()
        Form1.Write("|state|2")
    End Sub
    Private Sub NyäToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles NyäToolStripMenuItem.Click
        Form1.Write("/lbalken|" & GetUser())
        ' Cleared after sending, so a later pick that sets nothing does not resend this name.
        Me.str_selectedUser = String.Empty
    End Sub
    ''' <summary>
    ''' Returns whatever str_selectedUser holds once the modal selectuser closes.
    ''' </summary>
    Function GetUser() As String
        selectuser.ShowDialog()
        Return Me.str_selectedUser
    End Function
    Private Sub ZahlenratenToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ZahlenratenToolStripMenuItem.Click
        zahlenraten.Show()
        zahlenraten.BringToFront() 'Setzt das Fenster nach vorne!
    End Sub
    Private Sub StadtLandFlussToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles StadtLandFlussToolStripMenuItem.Click
        slf.Show()
        slf.BringToFront()
    End Sub

    Private Sub ToolStripMenuItem2_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ToolStripMenuItem2.Click
        'datei senden
        Dim opf As New OpenFileDialog
        If opf.ShowDialog = Windows.Forms.DialogResult.OK Then
            Dim Bytes() As Byte = System.IO.File.ReadAllBytes(opf.FileName)
            Dim fileInfo As New IO.FileInfo(opf.FileName)
            Dim format As String = fileInfo.Extension

            ' This message has four "§" fields: the file name, the Base64 content and the
            ' extension.
            Form1.Write("file§" & fileInfo.Name & "§" & Convert.ToBase64String(Bytes) & "§" & format)
        End If
    End Sub

    Private Sub ToolStripMenuItem5_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ToolStripMenuItem5.Click
        Me.Close()
    End Sub

    Private Sub ToolStripMenuItem3_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ToolStripMenuItem3.Click
        sendupdate.ShowDialog()
    End Sub

    Private Sub UserlisteToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles UserlisteToolStripMenuItem.Click
        onlinelist.Show()
        If Form1.showList Then
            onlinelist.WindowState = FormWindowState.Minimized
            Form1.showList = False
        Else
            onlinelist.WindowState = FormWindowState.Normal
            Form1.showList = True
            ' Placed 500 pixels right of this window's left edge; LocationChanged keeps it there.
            onlinelist.Location = New Point(Location.X + 500, Location.Y)
        End If
    End Sub

    '■■■■■■■■■■■■■■■■■■■■■■■■■■■■■■
    '■■■■■NEBENEFFEKTE■■■■■■
    '■■■■■■■■■■■■■■■■■■■■■■■■■■■■■■

    Private Sub MainWindow_LocationChanged(sender As Object, e As System.EventArgs) Handles Me.LocationChanged
        onlinelist.Location = New Point(Location.X + 500, Location.Y)
    End Sub
    Private Sub MainWindow_Shown(sender As Object, e As System.EventArgs) Handles Me.Shown
        Form1.Hide()
        onlinelist.Location = New Point(Location.X + 500, Location.Y)
    End Sub

    '■■■■■■■■■■■■■■■■■■■■■■■■■■■■■■
    '■■■■■Statusbereich■■■■■■
    '■■■■■■■■■■■■■■■■■■■■■■■■■■■■■■

    Public str_bannerText As String = "Welcome @ the BelraTro 7.3 Alpha R3"

    ''' <summary>
    ''' Switches the status line to scrolling Message at once. Scheme.Akzent.Foreground means "use
    ''' the current accent", so it cannot select the foreground colour itself.
    ''' </summary>
    Public Sub NewStatusMessage(ByVal Message As String, Optional ByVal bool_Loop As Boolean = False, Optional ByVal _Color As Scheme.Akzent = Scheme.Akzent.Foreground)
        bool_loopInfo = bool_Loop
        tmr_Marquee2.Stop()
        tmr_Marquee1.Start()
        str_bannerText = Message
        int_doneTime = 0
        If Not _Color = Scheme.Akzent.Foreground Then
            Label1.ForeColor = SchemeBase.getAkzent(_Color)
        Else
            Label1.ForeColor = SchemeBase.getAkzent(PrismaAkzent)
        End If

    End Sub
    ''' <summary>
    ''' Only stores the text and colour. They appear once the clock timer ticks and stay until
    ''' ShowTime is called.
    ''' </summary>
    Public Sub NewStatusPersistentMessage(ByVal Message As String, Optional ByVal _color As Scheme.Akzent = Scheme.Akzent.Foreground)
        bool_Time = False
        str_nonScrollText = Message
        If Not _color = Scheme.Akzent.Foreground Then
            akz_nonScrollColor = _color
        Else
            akz_nonScrollColor = PrismaAkzent
        End If
    End Sub
    ''' <summary>
    ''' Back to the clock. A message scrolling now stops after its current pass.
    ''' </summary>
    Public Sub ShowTime()
        bool_Time = True
        bool_loopInfo = False
    End Sub

    Private Sub Conversation_LinkClicked(ByVal sender As System.Object, ByVal e As System.Windows.Forms.LinkClickedEventArgs) Handles Conversation.LinkClicked
        Dim target As Uri = Nothing
        If Uri.TryCreate(e.LinkText, UriKind.Absolute, target) OrElse Uri.TryCreate("http://" & e.LinkText, UriKind.Absolute, target) Then
            ' Other schemes are ignored and nothing is started.
            If target.Scheme = Uri.UriSchemeHttp OrElse target.Scheme = Uri.UriSchemeHttps _
                OrElse target.Scheme = Uri.UriSchemeFtp OrElse target.Scheme = Uri.UriSchemeMailto Then
                Process.Start(target.AbsoluteUri)
            End If
        End If
    End Sub

    '■■■■■■■■■■■■■■■■■■■■■■■■■■■■■■
    '■■■■■CHAT■■■■■
    '■■■■■■■■■■■■■■■■■■■■■■■■■■■■■■

    Sub AppendToRTB(sText As String)

        Conversation.SelectionFont = ChatFont.GetInstance(10, FontStyle.Regular)
        ' Captured before any marker changes the colour; "₉" and "⁞" return to it.
        Dim defaultColor As Color = Conversation.SelectionColor

        Dim tofmt As String = sText
        colorList.Clear()
        Me.i = 0
        ' If any parse throws, the codes not yet handled stay in the text as typed.
        Try
            ' Each #RRGGBB code, with an optional leading apostrophe, is parsed into colorList and
            ' replaced in the text by "ᴦ" plus its index. For example, "hi #FF0000 x" becomes "hi
            ' ᴦ0 x", with colorList(0) red. Replace changes every copy of the code, so a repeated
            ' code points at its first index while still adding another list entry.
            For Each match As Match In Regex.Matches(tofmt, "\'?#[a-fA-F0-9]{6}")
                colorList.Add(System.Drawing.ColorTranslator.FromHtml(match.Value.Replace("'", "")))
                tofmt = tofmt.Replace(match.Value, "ᴦ" & i.ToString)
                Me.i += 1
            Next
        Catch ex As Exception
        End Try

        ' checkStr grows by one for each character consumed, so its length is the position in
        ' itofmt reached so far.
        Dim checkStr As String = ""
        ' Strips the "ᴧ" prefix that the colour menu items insert, so "ᴧ₁" becomes "₁". It also
        ' drops CRLF so that one call writes one line; the break is appended at the end.
        Dim itofmt As String = tofmt.Replace("ᴧ₀", "₀").Replace("ᴧ₁", "₁").Replace("ᴧ₂", "₂").Replace("ᴧ₃", "₃").Replace("ᴧ₄", "₄").Replace("ᴧ₅", "₅").Replace("ᴧ₆", "₆").Replace("ᴧ₇", "₇").Replace("ᴧ₈", "₈").Replace("ᴧ₉", "₉").Replace("ᴧᴬ", "ᴬ").Replace(vbCrLf, "")

        ' This loop variable shadows the field Me.i used above.
        For i As Integer = 0 To itofmt.Length - 1

            Dim c As Char = itofmt(i)
            Select Case (c)
                Case "ᴮ"
                    checkStr += c.ToString
                    Conversation.SelectionFont = ChatFont.GetInstance(10.0, FontStyle.Bold)
                Case "ᴵ"
                    checkStr += c.ToString
                    Conversation.SelectionFont = ChatFont.GetInstance(10.0, FontStyle.Italic)

                Case "ᵁ"
                    checkStr += c.ToString
                    Conversation.SelectionFont = ChatFont.GetInstance(10.0, FontStyle.Underline)
                Case "ᴿ"
                    checkStr += c.ToString
                    Conversation.SelectionFont = ChatFont.GetInstance(10.0, FontStyle.Regular)
                Case "₀"
                    checkStr += c.ToString
                    Conversation.SelectionColor = SchemeBase.getAkzent(Scheme.Akzent.Foreground)
                Case "₁"
                    checkStr += c.ToString
                    Conversation.SelectionColor = Color.Red
                Case "₂"
                    checkStr += c.ToString
                    Conversation.SelectionColor = Color.Yellow
                Case "₃"
                    checkStr += c.ToString
                    Conversation.SelectionColor = Color.Orange
                Case "₄"
                    checkStr += c.ToString
                    Conversation.SelectionColor = Color.Lime
                Case "₅"
                    checkStr += c.ToString
                    Conversation.SelectionColor = Color.DodgerBlue
                Case "₆"
                    checkStr += c.ToString
                    Conversation.SelectionColor = Color.Green
                Case "₇"
                    checkStr += c.ToString
                    Conversation.SelectionColor = Color.Blue
                Case "₈"
                    checkStr += c.ToString
                    Conversation.SelectionColor = Color.Brown
                Case "₉"
                    checkStr += c.ToString
                    Conversation.SelectionColor = defaultColor
                Case "ᴬ"
                    checkStr += c.ToString
                    Conversation.SelectionColor = SchemeBase.getAkzent(PrismaAkzent)
                Case "⁞"
                    checkStr += c.ToString
                    Conversation.SelectionColor = defaultColor
                    Conversation.SelectionFont = ChatFont.GetInstance(10, FontStyle.Regular)
                Case "ᴦ"
                    checkStr += c.ToString

                    ' Rebuilds the same normalized string and cuts off everything up to and
                    ' including this "ᴦ". The index digits are then at its start.
                    Dim itmp As String = tofmt.Replace("ᴧ₀", "₀").Replace("ᴧ₁", "₁").Replace("ᴧ₂", "₂").Replace("ᴧ₃", "₃").Replace("ᴧ₄", "₄").Replace("ᴧ₅", "₅").Replace("ᴧ₆", "₆").Replace("ᴧ₇", "₇").Replace("ᴧ₈", "₈").Replace("ᴧ₉", "₉").Replace("ᴧᴬ", "ᴬ").Replace(vbCrLf, "").Remove(0, checkStr.Length)
                    ' \S? takes the first digit and [0-9]* the rest, so the first match is the
                    ' whole digit run. For example, "12 ok" gives "12".
                    Dim matches As MatchCollection = Regex.Matches(itmp, "\S?[0-9]*")
                    Dim ncode As Integer = CInt(matches(0).Value)

                    ' Digits typed right after a code join the index, and trailing digits are
                    ' dropped until the number fits. With three colours, "17" becomes 1.
                    While (ncode > colorList.Count)
                        ncode = CInt(ncode.ToString.Remove(ncode.ToString.Length - 1, 1))
                    End While

                    Conversation.SelectionColor = colorList(ncode)
                    ' The index digits are still in itofmt, and codeLength makes the Case Else
                    ' branch skip that many characters. In the "17" example one digit is skipped
                    ' and "7" is printed as text.
                    Me.codeLength = ncode.ToString.Length
                    Me.isCode = True
                Case Else
                    ' isCode and codeLength are fields, so their state carries over from one call
                    ' to the next.
                    If (Me.codeLength = 0) Then
                        Me.isCode = False
                    Else
                        Me.codeLength -= 1
                    End If
                    If (Me.isCode) Then
                        checkStr += c.ToString
                    Else
                        Conversation.AppendText(c.ToString)
                        checkStr += c.ToString
                    End If
            End Select

        Next
        Conversation.AppendText(vbCrLf)

    End Sub

    Sub AppendNameToRtb(sName As String, cColor As Color)
        Dim sDefault As Color = Conversation.SelectionColor
        Conversation.SelectionColor = cColor
        ' Turns the <B>, <1> and <E> style tags into the marker characters that AppendToRTB also
        ' handles. No line break is appended here.
        Dim isString As String = sName.Replace("<B>", "ᴮ").Replace("<I>", "ᴵ").Replace("<U>", "ᵁ").Replace("<R>", "ᴿ").Replace("<0>", "₀").Replace("<1>", "₁").Replace("<2>", "₂").Replace("<3>", "₃").Replace("<4>", "₄").Replace("<5>", "₅").Replace("<6>", "₆").Replace("<7>", "₇").Replace("<8>", "₈").Replace("<9>", "₉").Replace("<A>", "ᴬ").Replace("<E>", "⁞").Replace(vbCrLf, "")
        For i As Integer = 0 To isString.Length - 1
            Dim c As Char = isString(i)
            Select Case c
                Case "ᴮ"
                    Conversation.SelectionFont = ChatFont.GetInstance(10.0, FontStyle.Bold)
                Case "ᴵ"
                    Conversation.SelectionFont = ChatFont.GetInstance(10.0, FontStyle.Italic)

                Case "ᵁ"
                    Conversation.SelectionFont = ChatFont.GetInstance(10.0, FontStyle.Underline)
                Case "ᴿ"
                    Conversation.SelectionFont = ChatFont.GetInstance(10.0, FontStyle.Regular)
                Case "₀"
                    Conversation.SelectionColor = SchemeBase.getAkzent(Scheme.Akzent.Foreground)
                Case "₁"
                    Conversation.SelectionColor = Color.Red
                Case "₂"
                    Conversation.SelectionColor = Color.Yellow
                Case "₃"
                    Conversation.SelectionColor = Color.Orange
                Case "₄"
                    Conversation.SelectionColor = Color.Lime
                Case "₅"
                    Conversation.SelectionColor = Color.DodgerBlue
                Case "₆"
                    Conversation.SelectionColor = Color.Green
                Case "₇"
                    Conversation.SelectionColor = Color.Blue
                Case "₈"
                    Conversation.SelectionColor = Color.Brown
                Case "₉"
                    ' "₉" restores the colour in effect before cColor was applied, while "⁞"
                    ' returns to cColor.
                    Conversation.SelectionColor = sDefault
                Case "ᴬ"
                    Conversation.SelectionColor = SchemeBase.getAkzent(PrismaAkzent)
                Case "⁞"
                    Conversation.SelectionColor = cColor
                    Conversation.SelectionFont = ChatFont.GetInstance(10, FontStyle.Regular)
                Case Else
                    Conversation.AppendText(c.ToString)
            End Select

        Next
    End Sub

    Private Sub BoldToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BoldToolStripMenuItem.Click
        Me.ClientWritten.Text += "ᴮ"
        ' Setting Text moves the caret to the start, so it is put back at the end.
        Me.ClientWritten.SelectionStart = Me.ClientWritten.Text.Length
    End Sub

    Private Sub ItalicToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ItalicToolStripMenuItem.Click
        Me.ClientWritten.Text += "ᴵ"
        Me.ClientWritten.SelectionStart = Me.ClientWritten.Text.Length
    End Sub

    Private Sub UnderlinedToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles UnderlinedToolStripMenuItem.Click
        Me.ClientWritten.Text += "ᵁ"
        Me.ClientWritten.SelectionStart = Me.ClientWritten.Text.Length
    End Sub

    Private Sub ToolStripMenuItem4_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ToolStripMenuItem4.Click
        Me.ClientWritten.Text += "ᴿ"
        Me.ClientWritten.SelectionStart = Me.ClientWritten.Text.Length
    End Sub

    Private Sub SchwarzToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles SchwarzToolStripMenuItem.Click
        Me.ClientWritten.Text += "ᴧ₀"
        Me.ClientWritten.SelectionStart = Me.ClientWritten.Text.Length
    End Sub

    Private Sub RotToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles RotToolStripMenuItem.Click
        Me.ClientWritten.Text += "ᴧ₁"
        Me.ClientWritten.SelectionStart = Me.ClientWritten.Text.Length
    End Sub

    Private Sub GelbToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles GelbToolStripMenuItem.Click
        Me.ClientWritten.Text += "ᴧ₂"
        Me.ClientWritten.SelectionStart = Me.ClientWritten.Text.Length
    End Sub

    Private Sub OrangeToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles OrangeToolStripMenuItem.Click
        Me.ClientWritten.Text += "ᴧ₃"
        Me.ClientWritten.SelectionStart = Me.ClientWritten.Text.Length
    End Sub

    Private Sub HellgrünToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles HellgrünToolStripMenuItem.Click
        Me.ClientWritten.Text += "ᴧ₄"
        Me.ClientWritten.SelectionStart = Me.ClientWritten.Text.Length
    End Sub

    Private Sub HellblauToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles HellblauToolStripMenuItem.Click
        Me.ClientWritten.Text += "ᴧ₅"
        Me.ClientWritten.SelectionStart = Me.ClientWritten.Text.Length
    End Sub

    Private Sub GrünToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles GrünToolStripMenuItem.Click
        Me.ClientWritten.Text += "ᴧ₆"
        Me.ClientWritten.SelectionStart = Me.ClientWritten.Text.Length
    End Sub

    Private Sub BlauToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BlauToolStripMenuItem.Click
        Me.ClientWritten.Text += "ᴧ₇"
        Me.ClientWritten.SelectionStart = Me.ClientWritten.Text.Length
    End Sub

    Private Sub BraunToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BraunToolStripMenuItem.Click
        Me.ClientWritten.Text += "ᴧ₈"
        Me.ClientWritten.SelectionStart = Me.ClientWritten.Text.Length
    End Sub

    Private Sub NormalToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles NormalToolStripMenuItem.Click
        Me.ClientWritten.Text += "ᴧ₉"
        Me.ClientWritten.SelectionStart = Me.ClientWritten.Text.Length
    End Sub

    Private Sub AkzentToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles AkzentToolStripMenuItem.Click
        Me.ClientWritten.Text += "ᴧᴬ"
        Me.ClientWritten.SelectionStart = Me.ClientWritten.Text.Length
    End Sub

    Private Sub StandardToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles StandardToolStripMenuItem.Click
        Me.ClientWritten.Text += "⁞"
        Me.ClientWritten.SelectionStart = Me.ClientWritten.Text.Length
    End Sub

    Private Sub MarqueeHelperToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MarqueeHelperToolStripMenuItem.Click
        marqueehelp.ShowDialog()
    End Sub

    Private Sub ClientWritten_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ClientWritten.TextChanged
        ' The letters from ShortcutKeyDisplayString are shown only while the text begins with
        ' "/prefix|".
        If ClientWritten.Text.StartsWith("/prefix|") Then
            For Each item As ToolStripMenuItem In cms_textbox.Items.OfType(Of ToolStripMenuItem)()
                item.ShowShortcutKeys = True
            Next
        Else
            For Each item As ToolStripMenuItem In cms_textbox.Items.OfType(Of ToolStripMenuItem)()
                item.ShowShortcutKeys = False
            Next
        End If
    End Sub

    Private Sub CreditsToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CreditsToolStripMenuItem.Click
        credits.ShowDialog()
    End Sub

    Private Sub ToolStripMenuItem6_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ToolStripMenuItem6.Click
        sendFiles.Show()
    End Sub

End Class
