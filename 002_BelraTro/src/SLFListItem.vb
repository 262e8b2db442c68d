' Shows one player's row: Label1 holds the name, Label2 the points, and two timers switch Label1
' between a scrolling view of the latest answer and a static view. DesigualAnswer starts Timer1,
' which slides a quarter-width window across a padded copy of the answer. When the window nears
' the end, Timer1 hands over to Timer2. Timer2 shows the user name, or the date and time when
' bool_Time is set, for int_waitTime ticks and then starts Timer1 again. int_doneTime is the tick
' counter that both paths reset.
Imports System.Text

Public Class SLFListItem

    Public MyUser As String
    Public MyAnswer As String
    Public MyPoints As String
    Private int_waitTime As Integer = 10
    Private int_doneTime As Integer
    Private bool_loopInfo As Boolean = False
    Private bool_oneInfo As Boolean = False
    Private int_scrollIndex As Integer

    Private str_extraSpace As String = " "

    Private bool_Time As Boolean = False

    Public Sub New(ByVal Username As String)
        InitializeComponent()
        MyUser = Username
        Label1.Text = Username

    End Sub

    Public Sub DesigualPoints(ByVal NewPoints As String)
        MyPoints = NewPoints
        Label2.Text = NewPoints
    End Sub

    Public Sub DesigualAnswer(ByVal NewAnswer As String)
        MyAnswer = NewAnswer
        ' Timer1 reads MyAnswer on every tick, so the answer must be set before scrolling starts.
        Timer1.Start()
        Timer2.Stop()
        int_doneTime = 0
    End Sub

    Private Sub Timer1_Tick(sender As Object, e As EventArgs) Handles Timer1.Tick
        If Label1.Text = "" Then Label1.Text = "    " 'blankspace
        '¬The scroll is starting!

        Dim stb = New StringBuilder(MyAnswer.Length * str_extraSpace.Length)
        For i As Integer = 0 To MyAnswer.Length - 1
            stb.Append(str_extraSpace)
        Next
        Dim str_space As String = stb.ToString
        ' For "ab$c" the padding is four spaces (one per answer character), giving 2+4+7+4+2 = 19
        ' characters, with the "$" also widened to the padding.
        Label1.Text = "  " & str_space & MyAnswer.Replace("$", str_space) & str_space & "  "

        int_scrollIndex += 1
        Dim i_diff As Integer = Label1.Text.Length - int_scrollIndex
        ' The window width is Length/4 (19/4 = 4.75, shown as 5); once fewer than 4.75 characters
        ' remain past the index, at index 15, the scroll wraps to 0 and, unless bool_loopInfo is
        ' set, control passes to Timer2.
        If i_diff < Label1.Text.Length / 4 Then
            int_scrollIndex = 0
            If Not bool_loopInfo Then
                Timer1.Stop()
                Timer2.Start()
            End If

        End If
        ' The wrap test keeps Length minus index at or above the window width, so Substring never
        ' runs past the end.
        Label1.Text = Label1.Text.Substring(int_scrollIndex, CInt(Label1.Text.Length / 4))
    End Sub

    Private Sub Timer2_Tick(sender As Object, e As EventArgs) Handles Timer2.Tick
        If bool_Time = True Then
            int_doneTime += 1
            ' Odd ticks use a space and even ticks a colon between hour and minute, so the
            ' separator blinks.
            If int_doneTime Mod 2 <> 0 Then
                Label1.Text = Today.ToShortDateString & " " & Now.Hour & " " & Now.Minute
            Else
                Label1.Text = Today.ToShortDateString & " " & Now.Hour & ":" & Now.Minute
            End If


            If int_doneTime >= int_waitTime Then '¬some kind of wait before going back to a-scroll
                int_doneTime = 0
                If bool_oneInfo Then
                    Exit Sub
                End If
                Timer1.Start()
                Timer2.Stop()
            End If
        Else
            int_doneTime += 1
            Label1.Text = MyUser
            If int_doneTime >= int_waitTime Then '¬some kind of wait before going back to a-scroll
                int_doneTime = 0
                If bool_oneInfo Then
                    Exit Sub
                End If
                Timer1.Start()
                Timer2.Stop()
            End If
        End If

    End Sub

End Class
