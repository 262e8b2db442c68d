''' <summary>
''' Runs a number-guessing game against a secret number from 1 to 100, drawn on load and again by
''' either reset button. Each guess typed into the text box and confirmed with Enter goes to
''' CheckNumber. CheckNumber recolours the box border, replaces the text with arrows or a success
''' message, shows a hint label tinted by distance, and passes the guess to refreshStates.
''' refreshStates keeps the attempt counter t and the testednumbers list in step with the labels,
''' and the reset buttons clear that shared state.
''' </summary>
Public Class zahlenraten
    Dim rot As Color = Color.FromArgb(255, 192, 57, 43)
    Dim gruen As Color = Color.FromArgb(255, 46, 204, 113)
    Dim nahorange As Color = Color.FromArgb(255, 243, 156, 18)
    Dim testednumbers As New List(Of Integer)
    Dim r As New Random
    Dim t As Integer = 0
    Dim rNumber As Integer

    ''' <summary>
    ''' Draws a 2-pixel rectangle on the form itself at the text box's bounds, as a one-off drawing
    ''' outside the form's paint handling.
    ''' </summary>
    Private Sub PaintItemBorder(ByRef _Control As TextBox, _Color As Color)
        Dim g As Graphics = Me.CreateGraphics
        Dim p As Pen = New Pen(_Color, 2.0F)
        g.DrawRectangle(p, New Rectangle(_Control.Location, _Control.Size))
        p.Dispose()
        g.Dispose()
    End Sub

    Private Sub zahlenraten_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        Call PaintItemBorder(guess, Color.Black)
        ' Random.Next excludes its upper bound, so 101 yields 1 to 100.
        rNumber = r.Next(1, 101)
    End Sub
    Private Sub guess_KeyDown(sender As Object, e As KeyEventArgs) Handles guess.KeyDown
        If e.KeyCode = Keys.Enter Then
            Dim number As Integer
            ' Text that is not an integer, such as the arrows or "ERRATEN!" left after a guess, is
            ' ignored until guess_Click empties the box.
            If Integer.TryParse(guess.Text, number) Then
                Call CheckNumber(number)
            End If
        End If

    End Sub
    Public Sub refreshStates(number2 As Integer, done As Boolean)
        Select Case done
            Case False
                t += 1
                lbl_tested.Text = t.ToString
                testednumbers.Add(number2)
                Dim t_n As String = String.Empty
                For Each n As Integer In testednumbers
                    t_n &= n & ", "
                Next
                ' Removes the trailing ", " from the loop; the list always holds at least the
                ' number just added, so the string is long enough.
                t_n = t_n.Remove(t_n.Length - 2, 2)
                lbl_tests.Text = t_n
            ' A correct guess counts as an attempt but is not listed; lbl_done must contain
            ' integer text for CInt.
            Case True
                t += 1
                lbl_tested.Text = t.ToString
                lbl_done.Text = CInt(lbl_done.Text) + 1
        End Select
    End Sub
    Public Sub CheckNumber(number As Integer)
        Select Case number
            Case Is > rNumber
                Call PaintItemBorder(guess, Color.Red)
                guess.Text = "> > >"
                less.ForeColor = getColorPos(number)
                less.Visible = True
                more.Visible = False
                Call refreshStates(number, False)
            Case Is < rNumber
                Call PaintItemBorder(guess, Color.Red)
                guess.Text = "< < <"
                more.ForeColor = getColorNeg(number)
                more.Visible = True
                less.Visible = False
                Call refreshStates(number, False)
            Case rNumber
                Call PaintItemBorder(guess, Color.Green)
                guess.Text = "ERRATEN!"
                more.ForeColor = gruen
                less.ForeColor = gruen
                more.Visible = True
                less.Visible = True
                Call refreshStates(number, True)
        End Select
    End Sub

    Public Function getColorPos(number1 As Integer) As Color
        ' Deviation as a whole percentage of the secret; with secret 50, guess 56 gives 12 (red),
        ' guess 54 gives 8 (orange).
        Dim prozend As Integer = (number1 - rNumber) / rNumber * 100
        If prozend > 10 Then
            Return rot
        End If
        Return nahorange
    End Function
    Public Function getColorNeg(number1 As Integer) As Color
        ' Mirror of getColorPos for low guesses: secret 50, guess 44 gives -12, red.
        Dim prozend As Integer = (number1 - rNumber) / rNumber * 100
        If prozend < -10 Then
            Return rot
        End If
        Return nahorange
    End Function

    ''' <summary>
    ''' Starts a new round but keeps the solved count, unlike Button1, which also resets lbl_done to
    ''' "0".
    ''' </summary>
    Private Sub Button2_Click(sender As Object, e As EventArgs) Handles Button2.Click
        t = 0
        testednumbers.Clear()
        rNumber = r.Next(1, 101)
        more.Visible = False
        less.Visible = False
        Call PaintItemBorder(guess, Color.Black)
        lbl_tested.Text = "/"
        lbl_tests.Text = "/"
        guess.Text = String.Empty
    End Sub
    Private Sub Button1_Click(sender As Object, e As EventArgs) Handles Button1.Click
        t = 0
        testednumbers.Clear()
        rNumber = r.Next(1, 101)
        more.Visible = False
        less.Visible = False
        Call PaintItemBorder(guess, Color.Black)
        lbl_tested.Text = "/"
        lbl_tests.Text = "/"
        lbl_done.Text = "0"
        guess.Text = String.Empty
    End Sub

    Private Sub guess_Click(sender As Object, e As EventArgs) Handles guess.Click
        guess.Text = String.Empty
    End Sub
End Class
