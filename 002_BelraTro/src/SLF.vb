''' <summary>
''' Runs a timed, networked word round game on a form, with all typing captured from key events and
''' built up in Label7. Before a round, Enter sends commands (CREATE, JOIN, START, NEXT). During a
''' round, the text is the player's answer. Outgoing messages go through Form1.Write as
''' pipe-separated "--slf|identifier|..." strings, and the public methods apply received events:
''' StartGame, SetNextRound, EndPoints and StopGame. SetNextRound starts a 30-tick countdown, and at
''' zero the answer is sent as VAL. The host flag, set only by CREATE, decides who may send START,
''' NEXT and CALC, and running totals live in NameLastPoints as "name$total" strings.
''' </summary>
Public Class slf

    Dim Game As New StadtLandFluss

    ''' <summary>
    ''' Countdown for the current round; SetNextRound resets it to 30 and each Timer1 tick lowers it
    ''' by one.
    ''' </summary>
    Dim i As Integer = 30
    Dim host As Boolean = False
    ''' <summary>
    ''' Vertical position for the next player row in Panel1, starting at 32 and moving down 36 per
    ''' added row.
    ''' </summary>
    Dim yPos As Integer = 32
    ''' <summary>
    ''' Filled from Game.getPoints; each entry is read as "name$answer$points".
    ''' </summary>
    Public NameAnswerPoint As New List(Of String)
    Public Names As New List(Of String)
    Public NameAnswers As New List(Of String)
    ''' <summary>
    ''' Holds one "name$total" entry per player, seeded with 0 in StartGame and replaced with new
    ''' totals in EndPoints.
    ''' </summary>
    Dim NameLastPoints As New List(Of String)
    Private Sub TextBox1_KeyDown(ByVal sender As System.Object, ByVal e As _
    System.Windows.Forms.KeyEventArgs) Handles TextBox1.KeyDown
        ' TextBox1 only receives keystrokes; the visible text is kept in Label7, so the box is
        ' emptied on every key.
        TextBox1.Text = String.Empty
        Dim AddText As String
        If (e.KeyCode = Keys.Back) Then
            ' Lösche Zeichen
            If Game.Running Then
                ' During a round, Label7 starts with the round letter from SetNextRound, and the
                ' length check keeps that first character from being deleted.
                If (Label7.Text.Length > 1) Then Label7.Text = Label7.Text.Remove(Label7.Text.Length - 1, 1)
            Else
                If (Label7.Text.Length > 0) Then Label7.Text = Label7.Text.Remove(Label7.Text.Length - 1, 1)
            End If

        ElseIf e.KeyCode = Keys.Enter Then
            If Not Game.Running Then
                If Label7.Text.StartsWith("CREATE ") Then
                    ' For example, "CREATE ABC 3" gives identifier "ABC" and 3 rounds; a missing
                    ' or non-numeric round count makes the index or parse throw.
                    Game.Rounds = Integer.Parse(Label7.Text.Split(" "c)(2))
                    Game.GameIdentifier = Label7.Text.Split(" "c)(1)
                    Label8.Text = Game.RunningRound & " / " & Game.Rounds
                    Form1.Write("--slf|" & Game.GameIdentifier & "|CREATE|" & Game.Rounds)
                    host = True
                    Label7.Text = String.Empty
                ElseIf Label7.Text.StartsWith("JOIN ") Then
                    Form1.Write("--slf|" & Label7.Text.Remove(0, 5) & "|JOIN")
                    Game.GameIdentifier = Label7.Text.Remove(0, 5)
                    Label7.Text = String.Empty
                    TextBox1.Enabled = False
                ElseIf Label7.Text = "NEXT" Then
                    If host Then NextRound()
                ElseIf Label7.Text = "START" Then
                    If host Then
                        Form1.Write("--slf|" & Game.GameIdentifier & "|START")
                    End If
                End If
            Else
                ' Enter during a round locks the answer by turning it green and disabling input;
                ' it is still sent only when the countdown reaches zero.
                Label7.ForeColor = Color.Lime
                TextBox1.Enabled = False
                Me.MinimizeBox = False
            End If
        Else
            ' Key names are compared in upper case, and the listed OEM keys are mapped to fixed
            ' characters.
            Select Case e.KeyData.ToString.ToUpper
                Case "OEM1"
                    AddText = "Ü"
                Case "OEM7"
                    AddText = "Ä"
                Case "OEMTILDE"
                    AddText = "Ö"
                Case "OEMCOMMA"
                    AddText = ","
                Case "OEMPERIOD"
                    AddText = "."
                Case "OEMMINUS"
                    AddText = "-"
                Case "OEMQUESTION"
                    AddText = "'"
                Case "OEMOPENBRACKETS"
                    AddText = "SS"
                Case "SPACE"
                    AddText = " "
                Case Else
                    ' Digit keys keep only their last character, so "D7" becomes "7" and "NUMPAD3"
                    ' becomes "3".
                    If e.KeyData.ToString.ToUpper.StartsWith("NUMPAD") Or e.KeyData.ToString.ToUpper.StartsWith("D") Then
                        AddText = e.KeyData.ToString.ToUpper.Remove(0, e.KeyData.ToString.Length - 1)
                    Else
                        AddText = e.KeyData.ToString.ToUpper
                    End If
            End Select
            Label7.Text &= AddText
            TextBox1.Text = String.Empty
            ' Zeichen hinzufügen
        End If

    End Sub

    Private Sub slf_Load(sender As Object, e As EventArgs) Handles Me.Load
        Label7.Text = String.Empty
        Label4.Text = String.Empty
        Label5.Text = String.Empty
    End Sub


    Public Sub SetRounds(Rounds As Integer)
        Game.Rounds = Rounds
        Label8.Text = Game.RunningRound.ToString & " / " & Game.Rounds.ToString
    End Sub

    Public Sub StartGame(User As List(Of String))
        If host Then
            Game.Start()
            Dim _Char As String = Game.RandomLetter
            Dim category As Integer = Game.RandomCategoryIndex
            ' The round number sent is one ahead of RunningRound, and receivers display it through
            ' SetNextRound.
            Form1.Write("--slf|" & Game.GameIdentifier & "|NEXT|" & (Game.RunningRound + 1).ToString & "|" & _Char & "|" & category.ToString)
        End If
        ' Rows are matched by control Name, so a name already shown is not added again to Panel1,
        ' Label9 or NameLastPoints.
        For Each Name As String In User
            Dim IsDone As Boolean = False
            For Each Item As SLFListItem In Panel1.Controls.OfType(Of SLFListItem)
                If Item.Name = Name Then
                    IsDone = True
                End If
            Next
            If Not IsDone Then
                Dim SLFListItem As New SLFListItem(Name)
                SLFListItem.Name = Name
                Panel1.Controls.Add(SLFListItem)
                SLFListItem.Location = New Point(9, yPos)
                yPos += 36
                Label9.Text = Label9.Text & Name.ToUpper & vbNewLine
                NameLastPoints.Add(Name & "$" & 0)
            End If
        Next
    End Sub
    Public Sub NextRound()
        Dim _Char As String = Game.RandomLetter
        Dim category As Integer = Game.RandomCategoryIndex
        If host Then
            Form1.Write("--slf|" & Game.GameIdentifier & "|NEXT|" & (Game.RunningRound + 1).ToString & "|" & _Char & "|" & category.ToString)
        End If
    End Sub
    Public Sub SetNextRound(Round As Integer, _Char As String, Category As Integer)
        ' Each round restarts the game state, resets the countdown and pre-fills Label7 with the
        ' round letter, so every answer begins with it.
        Game.Start()
        Label8.Text = Round.ToString & " / " & Game.Rounds
        Label4.Text = _Char
        Label5.Text = Game.GetCategory(Category)
        i = 30
        Timer1.Start()
        TextBox1.Enabled = True
        Label7.Text = _Char
    End Sub
    Private Sub Timer1_Tick(sender As Object, e As EventArgs) Handles Timer1.Tick
        Label6.ForeColor = Color.Black
        i -= 1
        ' Input is locked one tick before zero, so the text cannot change while it is being sent.
        If i = 1 Then
            Label7.ForeColor = Color.Lime
            TextBox1.Enabled = False
            Me.MinimizeBox = False
        End If
        If i = 0 Then
            Label6.Enabled = True
            If Game.Running Then
                ' An empty answer, or one made of a single space, is sent as DNF and marked red.
                If Label7.Text = "" OrElse Label7.Text = " " Then
                    Label7.ForeColor = Color.Red
                    Form1.Write("--slf|" & Game.GameIdentifier & "|VAL|DNF")
                Else
                    Form1.Write("--slf|" & Game.GameIdentifier & "|VAL|" & Label7.Text)
                End If
                Game.RoundEnd()
                If Not host Then
                    TextBox1.Enabled = False
                End If
            End If
            Label6.ForeColor = Color.Red
            Timer1.Stop()
            Label7.Text = ""
            Label7.ForeColor = Color.Black
        End If
        Label6.Text = i.ToString
    End Sub
    Public Sub StopGame()
        Timer1.Stop()
        Game.RoundEnd()
        Label7.Text = "SPIELENDE"
    End Sub

    Public Sub EndPoints(Answers As List(Of String))
        NameAnswerPoint.Clear()
        ' Label4 holds the round letter, which is passed to the scoring along with all answers.
        NameAnswerPoint.AddRange(Game.getPoints(Answers, Label4.Text))
        Dim listptr As New List(Of String)
        Label9.Text = ""
        Label10.Text = ""
        Label11.Text = ""
        For Each sub1 In NameAnswerPoint
            For Each Item As SLFListItem In Panel1.Controls.OfType(Of SLFListItem)
                If Item.Name = sub1.Split("$"c)(0) Then
                    ' The new score is added to the player's previous total. For example,
                    ' "Anna$Apfel$10" with a previous "Anna$5" shows 15 and becomes "Anna$15".
                    Item.DesigualPoints((Integer.Parse(sub1.Split("$"c)(2)) + Integer.Parse(NameLastPoints(getIndex(sub1)).Split(("$"c))(1))).ToString)
                    Item.DesigualAnswer(sub1.Split("$"c)(1))
                End If
                listptr.Add(sub1.Split("$"c)(0) & "$" & (Integer.Parse(sub1.Split("$"c)(2)) + Integer.Parse(NameLastPoints(getIndex(sub1)).Split(("$"c))(1))).ToString)
            Next
        Next
        NameLastPoints.Clear()
        NameLastPoints.AddRange(listptr)
        listptr.Clear()
        Me.MinimizeBox = True
        If host Then TextBox1.Enabled = True
    End Sub

    Public Function getIndex(Item As String) As Integer
        For Each subItem In NameLastPoints
            ' The trailing "$" keeps the name "Ann" from matching "Anna$..."; if nothing matches,
            ' the function ends without Return and yields 0.
            If subItem.StartsWith(Item.Split("$"c)(0) & "$") Then Return NameLastPoints.IndexOf(subItem)
        Next
    End Function

    Private Sub Label6_Click(sender As Object, e As EventArgs) Handles Label6.Click
        If host Then
            ' CALC can be sent only by the host after the countdown has finished. Disabling Label6
            ' stops a repeat send until Timer1_Tick enables it again at the next zero.
            If i = 0 Then
                Form1.Write("--slf|" & Game.GameIdentifier & "|CALC")
                Label6.Enabled = False
            End If
        End If
    End Sub
End Class
