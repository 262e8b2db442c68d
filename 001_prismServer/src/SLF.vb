Public Class SLF

    Public Rounds As Integer
    Public User As New List(Of String)
    Public Identifier As String
    Public NewChar As String
    Public NewCategory As Integer

    Public Host As String
    Public WordList As New Dictionary(Of Integer, String)
    Public Running As Boolean = False

    'Create Class with HostUser (Nickname), Number of Rounds, and the Identifier
    Sub New(_Host As String, _Identifier As String, _rounds As Integer)

        Host = _Host
        Identifier = _Identifier
        Rounds = _rounds

    End Sub

    ''' <summary>
    ''' Send the next Round to all User
    ''' </summary>
    ''' <param name="_round">Next Round</param>
    ''' <param name="_char">The Character</param>
    ''' <param name="_category">The Category</param>
    ''' <remarks></remarks>
    Sub SendRound(_round As Integer, _char As String, _category As Integer)
        'If the "Next Round" is higher than the current Round, the Game is over
        If _round = (Rounds + 1) Then
            'Tell all Users that the Game is over
            For Each u As String In User
                SendToOneClient(2, GetConnection(u), "--slf|END", "")
            Next
        Else
            'If the Game isn't over, send the next round to the Users
            For Each u As String In User
                SendToOneClient(2, GetConnection(u), "--slf|NEXT|" & _round & "|" & _char & "|" & _category, "")
            Next
        End If
    End Sub

    Sub SendPoints()
        ' Locked, as each player's answer arrives on that player's own thread (SetWord).
        SyncLock WordList
            'Loop thru the Word-List
            Dim u As Integer = User.Count
            Dim newCommand As String = ""
            ' Walks the players' positions from the last down to 0, skipping a player who sent no word.
            ' With users A and B, the text is "§B$wordB§A$wordA".
            While u <> 0
                If WordList.ContainsKey(u - 1) Then newCommand &= "§" & User(u - 1) & "$" & WordList(u - 1)
                u = u - 1
            End While
            For Each cUser As String In User
                SendToOneClient(2, GetConnection(cUser), "--slf|VAL|" & newCommand, "")
            Next
            ' Emptied so the next round starts with no words.
            WordList.Clear()
        End SyncLock

    End Sub

    Sub SetWord(_user As String, Word As String)
        ' Keyed by position in User so SendPoints can pair it back. A second word from one user in
        ' a round throws on the duplicate key.
        SyncLock WordList
            WordList.Add(User.IndexOf(_user), Word)
        End SyncLock
    End Sub

    Sub StopGame()
        For Each u As String In User
            SendToOneClient(2, GetConnection(u), "--slf|END", "")
        Next
    End Sub

End Class
