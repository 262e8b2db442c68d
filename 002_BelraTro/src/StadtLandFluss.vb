''' <summary>
''' Picks random letters and categories for a game of Stadt, Land, Fluss, tracks whether a round is
''' running and how many have ended, and scores players' answers. The constructor fills two lookup
''' dictionaries. RandomLetter draws from Letters without repeats, using FallenLetters, while
''' RandomCategory and RandomCategoryIndex draw from Categories with repeats allowed. Start and
''' RoundEnd toggle Running and advance RunningRound, and getPoints scores one category's entries
''' against each other.
''' </summary>
Public Class StadtLandFluss

    Private _ID As String
    Public Property GameIdentifier() As String
        Get
            Return _ID
        End Get
        Set(ByVal value As String)
            _ID = value
        End Set
    End Property

    Public Sub New()
        ' The field initializers below run before this constructor body, so the collections
        ' already exist here and Clear acts on an empty list.
        FallenLetters.Clear()

        ' Keys 0-19 hold ten names twice, so a draw from 0 to 19 picks each name with equal
        ' chance.
        Categories.Add(0, "Stadt")
        Categories.Add(1, "Land")
        Categories.Add(2, "Fluss")
        Categories.Add(3, "Tier")
        Categories.Add(4, "Beruf")
        Categories.Add(5, "Pflanze")
        Categories.Add(6, "Sprachen")
        Categories.Add(7, "Objekte")
        Categories.Add(8, "Lied")
        Categories.Add(9, "Star")
        Categories.Add(10, "Stadt")
        Categories.Add(11, "Land")
        Categories.Add(12, "Fluss")
        Categories.Add(13, "Tier")
        Categories.Add(14, "Beruf")
        Categories.Add(15, "Pflanze")
        Categories.Add(16, "Sprachen")
        Categories.Add(17, "Objekte")
        Categories.Add(18, "Lied")
        Categories.Add(19, "Star")

        Letters.Add(0, "A")
        Letters.Add(1, "B")
        Letters.Add(2, "C")
        Letters.Add(3, "D")
        Letters.Add(4, "E")
        Letters.Add(5, "F")
        Letters.Add(6, "G")
        Letters.Add(7, "H")
        Letters.Add(8, "I")
        Letters.Add(9, "J")
        Letters.Add(10, "K")
        Letters.Add(11, "L")
        Letters.Add(12, "M")
        Letters.Add(13, "N")
        Letters.Add(14, "O")
        Letters.Add(15, "P")
        Letters.Add(16, "Q")
        Letters.Add(17, "R")
        Letters.Add(18, "S")
        Letters.Add(19, "T")
        Letters.Add(20, "U")
        Letters.Add(21, "V")
        Letters.Add(22, "W")
        Letters.Add(23, "X")
        Letters.Add(24, "Y")
        Letters.Add(25, "Z")
    End Sub
    Private Categories As New Dictionary(Of Integer, String)

    Private Letters As New Dictionary(Of Integer, String)

    Private FallenLetters As New List(Of String)

    Public Property RandomLetter() As String
        Get

            ' Once all 26 letters have been drawn, every call returns the "Überlauf" text instead
            ' of a letter; nothing here empties FallenLetters again.
            If Not FallenLetters.Count = 26 Then
                Dim zInt As New Random
                Dim RInt As Integer = zInt.Next(0, 26)

                ' Redraws until an unused letter comes up, so later draws need more tries as fewer
                ' letters remain.
                While FallenLetters.Contains(Letters(RInt))
                    RInt = zInt.Next(0, 26)
                End While

                FallenLetters.Add(Letters(RInt))
                Return Letters(RInt)
            Else
                Return "Überlauf"
            End If

        End Get
        Private Set(ByVal value As String)

        End Set
    End Property

    Public Property RandomCategory() As String

        Get
            Dim zInt As New Random
            Dim RInt As Integer = zInt.Next(0, 20)
            Return Categories(RInt)

        End Get
        Private Set(ByVal value As String)

        End Set
    End Property

    Public Property RandomCategoryIndex() As Integer

        Get
            Dim zInt As New Random
            ' The index is in 0-19 and can be passed to GetCategory.
            Dim RInt As Integer = zInt.Next(0, 20)
            Return RInt
        End Get
        Private Set(ByVal value As Integer)

        End Set
    End Property

    Public Function GetCategory(ID As Integer) As String
        ' IDs outside 0-19 throw KeyNotFoundException.
        Return Categories(ID)
    End Function

    Private _Running As Boolean = False
    ''' <summary>
    ''' The setter ignores its value; only Start and RoundEnd change _Running.
    ''' </summary>
    Public Property Running() As Boolean
        Get
            Return _Running
        End Get
        Private Set(ByVal value As Boolean)

        End Set
    End Property

    Private _i As Integer
    Public Property RunningRound() As Integer
        Get
            Return _i
        End Get
        Private Set(ByVal value As Integer)
            _i = value
        End Set
    End Property

    Private _Rounds As Integer
    Public Property Rounds() As Integer
        Get
            Return _Rounds
        End Get
        Set(ByVal value As Integer)
            _Rounds = value
        End Set
    End Property

    Public Sub Start()
        _Running = True
    End Sub

    Public Sub RoundEnd()
        _Running = False
        ' This goes through the private setter; nothing here compares RunningRound with Rounds.
        RunningRound = RunningRound + 1
    End Sub
    ''' <summary>
    ''' Each entry must hold a "$" with a name before it and an answer after it, or Split(...)(1)
    ''' throws; each result is the entry with "$" and its points appended.
    ''' </summary>
    Public Function getPoints(UserInputs As List(Of String), _pChar As String) As List(Of String)

        Dim FC As New List(Of String)

        For Each S As String In UserInputs
            Dim myRarity As Integer = 0
            ' An empty or single-space answer, one equal to _pChar, or one not starting with
            ' slf.Label4's text counts as no answer and scores 0.
            If S.Split("$"c)(1) = _pChar OrElse S.Split("$"c)(1) = "" OrElse S.Split("$"c)(1) = " " OrElse Not S.Split("$"c)(1).StartsWith(slf.Label4.Text) Then
                FC.Add(S & "$0")
                Continue For

            Else
                For Each S2 As String In UserInputs
                    ' Entries whose text before "$" matches, S itself included, are not compared.
                    If S.Split("$"c)(0) = S2.Split("$"c)(0) Then
                        Continue For
                    End If
                    ' One shared answer gives 5, whatever the order of UserInputs.
                    If S.Split("$"c)(1) = S2.Split("$"c)(1) Then
                        myRarity = 5
                        Continue For
                    End If
                    ' Another valid answer that differs raises 0 or 20 to 10 but never lowers a 5.
                    If myRarity <> 5 AndAlso S.Split("$"c)(1) <> S2.Split("$"c)(1) AndAlso (S2.Split("$"c)(1) <> "" AndAlso S2.Split("$"c)(1) <> " " AndAlso S2.Split("$"c)(1) <> _pChar AndAlso S2.Split("$"c)(1).StartsWith(slf.Label4.Text)) Then
                        myRarity = 10
                        Continue For
                    End If
                    ' An invalid other answer only sets 20 while nothing higher was earned: with
                    ' all others blank the score is 20, and one valid different answer among them
                    ' makes it 10.
                    If S2.Split("$"c)(1) = "" OrElse S2.Split("$"c)(1) = " " OrElse S2.Split("$"c)(1) = _pChar OrElse Not S2.Split("$"c)(1).StartsWith(slf.Label4.Text) Then
                        Select Case myRarity
                            Case 5
                                Continue For
                            Case 10
                                Continue For
                            Case Else

                        End Select
                        myRarity = 20
                        Continue For
                    End If
                Next
                FC.Add(S & "$" & myRarity.ToString)
                Continue For
            End If

        Next

        Return FC
    End Function
End Class
