''' <summary>
''' A form that lists online users as stacked userlistitem rows in Panel1 and offers a context menu
''' whose actions mostly go out as pipe- or hash-delimited text commands through Form1.Write.
''' listOfNames and listOfStates are filled as parallel lists before setUsers turns them into rows.
''' Each row's Name is its user name, and every per-user update (mute, state, time) finds its rows
''' by that Name. A row click stores the chosen name in userNameItem.Text, and every menu handler
''' then reads it as its target. Theme colors come from MainWindow.SchemeBase and are applied by
''' Desigual when the form is shown.
''' </summary>
Public Class onlinelist
    ''' <summary>
    ''' Paired by position with listOfStates: the name at index i belongs with the state at index i,
    ''' both in setUsers and in the IndexOf lookups of changeState and the ignore combo box.
    ''' </summary>
    Public listOfNames As New List(Of String)
    Public listOfStates As New List(Of Integer)
    ''' <summary>
    ''' Only getLastIndex reads this list; it scans these items, not the rows in Panel1.
    ''' </summary>
    Public listOfUlis As New List(Of userlistitem)
    ''' <summary>
    ''' Holds only the row most recently built by setUsers; its events are wired with AddHandler per
    ''' row.
    ''' </summary>
    Dim WithEvents uli As userlistitem

    Private Sub onlinelist_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        ' Requests the user list as soon as the form loads; rows appear only once setUsers runs.
        Form1.Write("getAllUser")
    End Sub
    Public Sub Desigual()
        ' Reapplies the scheme background to the panel, every row and the menu, and the accent
        ' color to the menu and the drop-down items under userNameItem.
        Panel1.BackColor = MainWindow.SchemeBase.getBackground()
        For Each li As userlistitem In Panel1.Controls.OfType(Of userlistitem)
            li.Desigual(MainWindow.SchemeBase.getBackground())
        Next
        ContextMenuStrip1.BackColor = MainWindow.SchemeBase.getBackground()
        ContextMenuStrip1.ForeColor = MainWindow.SchemeBase.getAkzent(MainWindow.PrismaAkzent)
        For Each item As ToolStripMenuItem In userNameItem.DropDownItems
            item.BackColor = MainWindow.SchemeBase.getBackground()
            item.ForeColor = MainWindow.SchemeBase.getAkzent(MainWindow.PrismaAkzent)
        Next
    End Sub

    Public Sub setUsers()
        ' Rows start at (12, 12) and step 42 pixels down, so the third row (count 2) sits at y =
        ' 12 + 2 × 42 = 96.
        Dim positionX As Integer = 12
        Dim positionY As Integer = 12
        Dim count As Integer = 0
        For Each name As String In listOfNames
            ' listOfStates needs at least as many entries as listOfNames, or this index lookup
            ' throws.
            uli = New userlistitem(name, listOfStates(count), "")
            ' The row's Name is the key every lookup in this form matches on; rows sharing a name
            ' are all updated together.
            uli.Name = name
            uli.Index = count
            uli.Cursor = Cursors.Hand
            Panel1.Controls.Add(uli)
            AddHandler uli.ClickedOn, AddressOf UserClick
            AddHandler uli.Entered, AddressOf Uli_Entered
            AddHandler uli.Lefted, AddressOf Uli_Lefted
            uli.Location = New Point(positionX, positionY)
            count += 1
            positionY += 42
        Next
        ' Set only after every row has been added and wired.
        Form1.doneusers = True
    End Sub

    Public Sub startMute(ByVal User As String)
        ' Changes every row whose Name equals User; an unknown name changes nothing.
        For Each txt As userlistitem In Panel1.Controls.OfType(Of userlistitem)
            If txt.Name = User Then
                txt.StartMute()
            End If
        Next
    End Sub

    Public Sub stopMute(ByVal User As String)
        For Each txt As userlistitem In Panel1.Controls.OfType(Of userlistitem)
            If txt.Name = User Then
                txt.StopMute()
            End If
        Next
    End Sub

    Public Sub changeState(ByVal User As String, ByVal _State As Integer)
        ' listOfStates follows every state but "ignored" (3), which "Beachten" undoes.
        Dim index As Integer = listOfNames.IndexOf(User)
        If _State <> 3 AndAlso index >= 0 AndAlso index < listOfStates.Count Then listOfStates(index) = _State
        ' Rows show every state, 3 included, even though only non-3 states are stored. For
        ' example, ignoring a user stored with state 1 shows 3 but keeps 1, so "Beachten" brings
        ' back 1.
        For Each txt As userlistitem In Panel1.Controls.OfType(Of userlistitem)
            If txt.Name = User Then
                txt.SetState(_State)
            End If
        Next
    End Sub

    Public Sub removeTime(ByVal User As String)
        For Each txt As userlistitem In Panel1.Controls.OfType(Of userlistitem)
            If txt.Name = User Then
                txt.SetTime("")
            End If
        Next
    End Sub

    Public Sub changeTime(ByVal User As String)
        For Each txt As userlistitem In Panel1.Controls.OfType(Of userlistitem)
            If txt.Name = User Then
                ' The label reads "seit" plus the current time in the culture's short time format.
                txt.SetTime("seit " & Now.ToShortTimeString)
            End If
        Next
    End Sub

    Public Sub setTime(ByVal User As String, ByVal Time As String)
        For Each txt As userlistitem In Panel1.Controls.OfType(Of userlistitem)
            If txt.Name = User Then
                txt.SetTime(Time)
            End If
        Next
    End Sub

    ''' <summary>
    ''' Returns the highest Index found in listOfUlis, or -1 when that list is empty.
    ''' </summary>
    Public Function getLastIndex() As Integer
        Dim retour As Integer = -1
        For Each item As userlistitem In listOfUlis
            If item.Index > retour Then
                retour = item.Index
            End If
        Next
        Return retour
    End Function

    ''' <summary>
    ''' Raised by a row's ClickedOn event; sets up which menu entries apply to the clicked user,
    ''' then opens the menu at the cursor.
    ''' </summary>
    Sub UserClick(ByVal Name As String, ByVal Interactable As Boolean, ByVal sender As userlistitem)
        userNameItem.Text = Name
        userNameItem.Enabled = False
        If Interactable = True Then
            ' The race entry stays off for states 2 and 4 even when the row is interactable.
            If (sender.State = 2) Then
                LadebalkenrennenToolStripMenuItem.Enabled = False
            ElseIf (sender.State = 4) Then
                LadebalkenrennenToolStripMenuItem.Enabled = False
            Else
                LadebalkenrennenToolStripMenuItem.Enabled = True
            End If
            ToolStripComboBox1.Enabled = True
            NachrichtSchreibenToolStripMenuItem.Enabled = True
            MutenToolStripMenuItem.Enabled = True
            KickenToolStripMenuItem.Enabled = True
            ToolStripMenuItem1.Enabled = True
            ToolStripMenuItem2.Enabled = True
            ToolStripMenuItem3.Enabled = True
        Else
            ToolStripComboBox1.Enabled = False
            NachrichtSchreibenToolStripMenuItem.Enabled = False
            LadebalkenrennenToolStripMenuItem.Enabled = False
            MutenToolStripMenuItem.Enabled = False
            KickenToolStripMenuItem.Enabled = False
            userNameItem.Enabled = False
            ToolStripMenuItem1.Enabled = False
            ToolStripMenuItem2.Enabled = False
            ToolStripMenuItem3.Enabled = False
        End If
        ' userNameItem, whose drop-down holds further actions, is enabled only for an admin on an
        ' interactable row.
        If Form1.amIAnAdmin = True Then
            If Interactable = True Then
                userNameItem.Enabled = True
            End If
        End If
        ContextMenuStrip1.Show(MousePosition)
    End Sub

    Private Sub NachrichtSchreibenToolStripMenuItem_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles NachrichtSchreibenToolStripMenuItem.Click
        NewPN.Initiate(userNameItem.Text, False)
    End Sub

    Private Sub LadebalkenrennenToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles LadebalkenrennenToolStripMenuItem.Click
        Form1.Write("/lbalken|" & userNameItem.Text)
    End Sub

    Sub Uli_Entered(ByVal sender As Control)
        ' A hovered row turns SystemColors.Control if it was white and dark gray (48, 48, 48)
        ' otherwise; Uli_Lefted resets it to the scheme background rather than the earlier color.
        If (sender.BackColor = Color.White) Then
            sender.BackColor = SystemColors.Control
        Else
            sender.BackColor = Color.FromArgb(48, 48, 48)
        End If
    End Sub

    Sub Uli_Lefted(ByVal sender As Control)
        sender.BackColor = MainWindow.SchemeBase.getBackground()
    End Sub

    Private Sub KickenToolStripMenuItem_Click(ByVal sender As Object, ByVal e As EventArgs) Handles KickenToolStripMenuItem.Click
        Form1.Write("/kick|" & userNameItem.Text)
    End Sub

    Private Sub MutenToolStripMenuItem_Click(ByVal sender As Object, ByVal e As EventArgs) Handles MutenToolStripMenuItem.Click
        Form1.Write("/mute|" & userNameItem.Text)
    End Sub

    Private Sub showChatToolStripMenuItem_Click(ByVal sender As Object, ByVal e As EventArgs) Handles ShowChatToolStripMenuItem.Click
        ' One command is sent per row matching the selected name, so nothing is sent when no row
        ' matches.
        For Each txt As userlistitem In Panel1.Controls.OfType(Of userlistitem)
            If txt.Name = userNameItem.Text Then
                ' "#name#1" shows the chat; HideChat sends the same form with 6.
                Form1.Write("#" & userNameItem.Text & "#" & 1)
            End If
        Next
    End Sub

    Private Sub HideChatToolStripMenuItem_Click(ByVal sender As Object, ByVal e As EventArgs) Handles HideChatToolStripMenuItem.Click
        For Each txt As userlistitem In Panel1.Controls.OfType(Of userlistitem)
            If txt.Name = userNameItem.Text Then
                Form1.Write("#" & userNameItem.Text & "#" & 6)
            End If
        Next
    End Sub

    Private Sub ToolStripComboBox1_SelectedIndexChanged(ByVal sender As Object, ByVal e As EventArgs) Handles ToolStripComboBox1.SelectedIndexChanged
        ' "Beachten" takes the user off Form1.listOfIgnored; any other choice adds them, avoiding
        ' duplicates.
        If (ToolStripComboBox1.SelectedItem.ToString() = "Beachten") Then
            If (Form1.listOfIgnored.Contains(userNameItem.Text)) Then
                Form1.listOfIgnored.Remove(userNameItem.Text)
            End If
            ' Restores the state kept in listOfStates, which changeState never overwrote with 3.
            changeState(userNameItem.Text, listOfStates(listOfNames.IndexOf(userNameItem.Text)))
        Else
            If (Not Form1.listOfIgnored.Contains(userNameItem.Text)) Then
                Form1.listOfIgnored.Add(userNameItem.Text)
            End If
            ' Displays the ignored state 3 without storing it, so a later "Beachten" can undo it.
            changeState(userNameItem.Text, 3)
        End If
    End Sub

    Private Sub StartFlashToolStripMenuItem_Click(ByVal sender As Object, ByVal e As EventArgs) Handles StartFlashToolStripMenuItem.Click
        For Each txt As userlistitem In Panel1.Controls.OfType(Of userlistitem)
            If txt.Name = userNameItem.Text Then
                ' Flash commands use the form "/flash|name|start" or "/flash|name|stop".
                Form1.Write("/flash|" & userNameItem.Text & "|start")
            End If
        Next
    End Sub

    Private Sub StopFlashToolStripMenuItem_Click(ByVal sender As Object, ByVal e As EventArgs) Handles StopFlashToolStripMenuItem.Click
        For Each txt As userlistitem In Panel1.Controls.OfType(Of userlistitem)
            If txt.Name = userNameItem.Text Then
                Form1.Write("/flash|" & userNameItem.Text & "|stop")
            End If
        Next
    End Sub

    Private Sub WichtigeNachrichtSchreibenToolStripMenuItem_Click(ByVal sender As Object, ByVal e As EventArgs) Handles WichtigeNachrichtSchreibenToolStripMenuItem.Click
        NewPN.Initiate(userNameItem.Text, True)
    End Sub

    Private Sub onlinelist_Shown(ByVal sender As Object, ByVal e As EventArgs) Handles Me.Shown
        ' Theme colors are applied here on Shown, after Load has sent its request.
        Desigual()
    End Sub

    Private Sub ToolStripMenuItem1_Click(sender As Object, e As EventArgs) Handles ToolStripMenuItem1.Click
        ' ToolStripMenuItem1 to 3 send demute, bann and debann for the selected name; UserClick
        ' enables them only for interactable rows.
        Form1.Write("/demute|" & userNameItem.Text)
    End Sub

    Private Sub ToolStripMenuItem2_Click(sender As Object, e As EventArgs) Handles ToolStripMenuItem2.Click
        Form1.Write("/bann|" & userNameItem.Text)
    End Sub

    Private Sub ToolStripMenuItem3_Click(sender As Object, e As EventArgs) Handles ToolStripMenuItem3.Click
        Form1.Write("/debann|" & userNameItem.Text)
    End Sub
End Class
