Imports System.Windows
Public Class Form4

    ''' <summary>
    ''' Validates the ID and password fields, then hands all three fields to Form1's Connect before
    ''' showing Form1 and hiding this form. The IP field is passed as it stands, even when empty or
    ''' left at the bare subnet prefix.
    ''' </summary>
    Private Sub Button1_Click(sender As Object, e As EventArgs) Handles Button1.Click
        ' Only the ID and password are checked. An empty one shows PictureBox1 instead of
        ' connecting.
        If UNAMEInput.Text = String.Empty OrElse PWInput.Text = String.Empty Then
            PictureBox1.Visible = True
        Else
            Form1.Connect(IPInput.Text, UNAMEInput.Text, PWInput.Text)
            Form1.Show()
            Me.Hide()
        End If
    End Sub
    Sub ExecuteParameter()
        Try
            ' GetCommandLineArgs puts the program path at index 0, so user-supplied arguments
            ' start at index 1.
            Dim parameters() As String = System.Environment.GetCommandLineArgs()
            ' Arguments 1 to 4 are the IP, the ID, the password and the auto-connect flag. All
            ' four are read before any field is set, so with fewer than four the empty Catch
            ' leaves the form unchanged.
            If parameters(1) <> Nothing Then
                Dim tempIP As String = parameters(1)
                Dim tempUNAME As String = parameters(2)
                Dim tempPW As String = parameters(3)
                Dim AutoConnect As String = parameters(4)
                IPInput.Text = tempIP
                UNAMEInput.Text = tempUNAME
                ' A password of "." leaves the password field as it is.
                If tempPW <> "." Then
                    PWInput.Text = tempPW
                End If
                ' Connects only on the exact text "True".
                If AutoConnect = "True" Then
                    Form1.Connect(IPInput.Text, UNAMEInput.Text, PWInput.Text)
                    Form1.Show()
                    Me.Hide()
                End If
            End If
        Catch
        End Try
    End Sub
    Private Sub Form4_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        IPInput.Text = System.Net.Dns.GetHostEntry(System.Net.Dns.GetHostName()).AddressList.ToList().Find(Function(ip) ip.AddressFamily = System.Net.Sockets.AddressFamily.InterNetwork).ToString().Substring(0, System.Net.Dns.GetHostEntry(System.Net.Dns.GetHostName()).AddressList.ToList().Find(Function(ip) ip.AddressFamily = System.Net.Sockets.AddressFamily.InterNetwork).ToString().LastIndexOf("."c)) & "."
        ' Runs after the prefill so a command-line IP replaces it.
        ExecuteParameter()
        ' Puts the caret after the prefix or the command-line IP with nothing selected, so typing
        ' appends instead of replacing the text.
        IPInput.SelectionStart = IPInput.TextLength
        IPInput.SelectionLength = 0
        ' Appends " 8" to whatever title the designer set, matching the "8" in the jump list
        ' category below.
        Me.Text &= " 8"
        Dim jumpList As New System.Windows.Shell.JumpList
        Dim itemTask As New System.Windows.Shell.JumpTask

        itemTask.Title = "Anmelden"
        itemTask.ApplicationPath = ""
        ' Writes the jl_* resource icons to fixed file names in the per-user application data
        ' folder. There are six of them: banned, hidden, muted, online, offline and playing.
        Dim OffBan As Icon = My.Resources.jl_banned
        ' FileMode.Create overwrites any earlier copy of each icon in the user's application data
        ' folder.
        Using iconStream As New IO.FileStream(My.Computer.FileSystem.SpecialDirectories.CurrentUserApplicationData & "\" & "banned.ico", IO.FileMode.Create)
            OffBan.Save(iconStream)
        End Using
        Dim OffHid As Icon = My.Resources.jl_hidden
        Using iconStream As New IO.FileStream(My.Computer.FileSystem.SpecialDirectories.CurrentUserApplicationData & "\" & "hidden.ico", IO.FileMode.Create)
            OffHid.Save(iconStream)
        End Using
        Dim OffMut As Icon = My.Resources.jl_muted
        Using iconStream As New IO.FileStream(My.Computer.FileSystem.SpecialDirectories.CurrentUserApplicationData & "\" & "muted.ico", IO.FileMode.Create)
            OffMut.Save(iconStream)
        End Using
        Dim OffOnl As Icon = My.Resources.jl_online
        Using iconStream As New IO.FileStream(My.Computer.FileSystem.SpecialDirectories.CurrentUserApplicationData & "\" & "online.ico", IO.FileMode.Create)
            OffOnl.Save(iconStream)
        End Using
        Dim OffOff As Icon = My.Resources.jl_offline
        Using iconStream As New IO.FileStream(My.Computer.FileSystem.SpecialDirectories.CurrentUserApplicationData & "\" & "offline.ico", IO.FileMode.Create)
            OffOff.Save(iconStream)
        End Using
        Dim OffPla As Icon = My.Resources.jl_playing
        Using iconStream As New IO.FileStream(My.Computer.FileSystem.SpecialDirectories.CurrentUserApplicationData & "\" & "playing.ico", IO.FileMode.Create)
            OffPla.Save(iconStream)
        End Using
        itemTask.IconResourcePath = Nothing
        ' The task appears under this custom category heading in the taskbar jump list rather than
        ' under the standard Tasks section.
        itemTask.CustomCategory = "S!Prisma 8"
        jumpList.JumpItems.Add(itemTask)
        ' Apply hands the list to the shell for the running application. It replaces any jump list
        ' applied earlier in this process.
        jumpList.Apply()
    End Sub

    Private Sub Button2_Click(sender As Object, e As EventArgs) Handles Button2.Click
        ' ShowDialog blocks input to this form until the credits window is closed.
        credits.ShowDialog()
    End Sub

    Private Sub PWInput_KeyDown(sender As Object, e As System.Windows.Forms.KeyEventArgs) Handles PWInput.KeyDown
        If e.KeyCode = Keys.Enter Then
            ' Enter in the password field acts like a click on Button1.
            Button1_Click(PWInput, Nothing)
        End If
    End Sub

    Private Sub IPInput_GotFocus(sender As Object, e As EventArgs) Handles IPInput.GotFocus
        ' PictureBox2 is shown only while the IP field has focus; IPInput_LostFocus hides it
        ' again.
        PictureBox2.Visible = True
    End Sub

    Private Sub IPInput_KeyDown(sender As Object, e As System.Windows.Forms.KeyEventArgs) Handles IPInput.KeyDown
        ' The "offline" and "test" keywords are accepted only after a failed login attempt has
        ' shown PictureBox1.
        If PictureBox1.Visible = True Then
            If e.KeyCode = System.Windows.Forms.Keys.Enter Then
                If IPInput.Text = "offline" Then
                    ' Sets Form1's isDebug flag and shows Form1 without calling Connect. This form
                    ' stays visible.
                    Form1.isDebug = True
                    Form1.Show()
                ElseIf IPInput.Text = "test" Then
                    ' Opens MainWindow alongside this form; no connection is made and no
                    ' credentials are read.
                    MainWindow.Show()
                End If
            End If
        Else
            ' F1 only works before a failed login attempt, because that attempt reveals
            ' PictureBox1 and switches this handler to the keyword branch above.
            If e.KeyCode = Keys.F1 Then
                ' F1 switches between the subnet prefix and "localhost".
                If IPInput.Text = System.Net.Dns.GetHostEntry(System.Net.Dns.GetHostName()).AddressList.ToList().Find(Function(ip) ip.AddressFamily = System.Net.Sockets.AddressFamily.InterNetwork).ToString().Substring(0, System.Net.Dns.GetHostEntry(System.Net.Dns.GetHostName()).AddressList.ToList().Find(Function(ip) ip.AddressFamily = System.Net.Sockets.AddressFamily.InterNetwork).ToString().LastIndexOf("."c)) & "." Then
                    IPInput.Text = "localhost"
                    UNAMEInput.Focus()
                Else
                    IPInput.Text = System.Net.Dns.GetHostEntry(System.Net.Dns.GetHostName()).AddressList.ToList().Find(Function(ip) ip.AddressFamily = System.Net.Sockets.AddressFamily.InterNetwork).ToString().Substring(0, System.Net.Dns.GetHostEntry(System.Net.Dns.GetHostName()).AddressList.ToList().Find(Function(ip) ip.AddressFamily = System.Net.Sockets.AddressFamily.InterNetwork).ToString().LastIndexOf("."c)) & "."
                    IPInput.SelectionStart = IPInput.TextLength
                    IPInput.SelectionLength = 0
                End If
            End If
        End If
    End Sub

    Private Sub IPInput_LostFocus(sender As Object, e As EventArgs) Handles IPInput.LostFocus
        PictureBox2.Visible = False
    End Sub

    Private Sub Form4_Shown(sender As Object, e As System.EventArgs) Handles MyBase.Shown
        ' Runs on Shown, after Form4_Load and its ExecuteParameter call have finished and the form
        ' is on screen.
        Program.HandleCmdLineArgs()
    End Sub
End Class
