''' <summary>
''' Tracks one user's recent chat messages and reports a repeat as spam. Some messages always pass:
''' those with certain command prefixes, exact control strings, or "file§" or "update§" in them.
''' Otherwise isSpam flags a message only when it equals the stored last message and the four newest
''' history entries. This holds only after the history has more than four entries and before
''' Deactivate is called.
''' </summary>
Module SpamDetector

    Public Class Detector
        Private _User As String
        Private _LastMessage As String = ""
        Private _LatestMessages As New List(Of String)
        Private _isActive As Boolean = True

        Sub New(User As String)
            _User = User
        End Sub

        Public Sub SetLast(Message As String)
            ' The old last message goes into history first, so the very first call adds the
            ' initial empty string; the list is never trimmed.
            _LatestMessages.Add(_LastMessage)
            _LastMessage = Message
        End Sub

        Public Function isSpam(Message As String) As Boolean
            If Message.StartsWith("/lbalken|") Then Return False
            If Message = "getAllUser" Then Return False
            If Message.StartsWith("--lrace") OrElse Message.StartsWith("--slf") Then Return False
            If Message = "|active|" Then Return False
            If Message.StartsWith("#") Then Return False
            If Message.Contains("file§") OrElse Message.Contains("update§") Then Return False
            If _isActive Then
                ' Needs at least five entries even though only four are read, so a user gets one
                ' extra repeat before detection starts.
                If _LatestMessages.Count > 4 Then
                    If _LastMessage = Message AndAlso _LatestMessages(_LatestMessages.Count - 1) = Message AndAlso _LatestMessages(_LatestMessages.Count - 2) = Message AndAlso _LatestMessages(_LatestMessages.Count - 3) = Message AndAlso _LatestMessages(_LatestMessages.Count - 4) = Message Then
                        Return True
                    Else
                        Return False
                    End If
                Else
                    Return False
                End If
            Else
                Return False
            End If
        End Function

        Public Function isRegarding(User As String) As Boolean
            If User = _User Then
                Return True
            Else
                Return False
            End If
        End Function

        Public Sub Deactivate()
            _isActive = False
        End Sub

    End Class

End Module
