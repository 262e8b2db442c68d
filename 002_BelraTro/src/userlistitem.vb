''' <summary>
''' One row of the user list: state icon, name and a time (offline since, mute countdown).
''' States: 0 offline, 1 online, 2 playing, 3 ignored, 4 muted, 5 banned, 6 hidden.
''' </summary>
Public Class userlistitem

    Public Index As Integer
    Public State As Integer
    Private UserName As String
    Private MuteSeconds As Integer

    Public Event ClickedOn(ByVal Name As String, ByVal Interactable As Boolean, ByVal sender As userlistitem)
    Public Event Entered(ByVal sender As Control)
    Public Event Lefted(ByVal sender As Control)

    Public Sub New(ByVal Name As String, ByVal _State As Integer, ByVal Time As String)
        InitializeComponent()
        UserName = Name
        Label1.Text = Name
        SetState(_State)
        SetTime(Time)
        Desigual(New Scheme().getBackground())
    End Sub

    Public Sub Desigual(ByVal BackgroundColor As Color)
        Me.BackColor = BackgroundColor
        Label1.ForeColor = New Scheme().getAkzent(Scheme.Akzent.Foreground)
        Label2.ForeColor = Label1.ForeColor
    End Sub

    Public Sub SetState(ByVal _State As Integer)
        State = _State
        Select Case _State
            Case 0
                PictureBox1.Image = My.Resources.jl_offline.ToBitmap()
            Case 1
                PictureBox1.Image = My.Resources.jl_online.ToBitmap()
            Case 2
                PictureBox1.Image = My.Resources.jl_playing.ToBitmap()
            Case 3
                PictureBox1.Image = My.Resources.jl_inactive.ToBitmap()
            Case 4
                PictureBox1.Image = My.Resources.jl_muted.ToBitmap()
            Case 5
                PictureBox1.Image = My.Resources.jl_banned.ToBitmap()
            Case 6
                PictureBox1.Image = My.Resources.jl_hidden.ToBitmap()
        End Select
    End Sub

    Public Sub SetTime(ByVal Time As String)
        Label2.Text = Time
    End Sub

    ''' <summary>
    ''' Shows the user as muted and counts the minute down in the row.
    ''' </summary>
    Public Sub StartMute()
        MuteSeconds = 60
        SetState(4)
        SetTime(MuteSeconds & " Sek")
        Timer1.Start()
    End Sub

    Public Sub StopMute()
        Timer1.Stop()
        SetTime("")
        If State = 4 Then SetState(1)
    End Sub

    Private Sub Timer1_Tick(sender As Object, e As EventArgs) Handles Timer1.Tick
        MuteSeconds -= 1
        If MuteSeconds <= 0 Then
            StopMute()
        Else
            SetTime(MuteSeconds & " Sek")
        End If
    End Sub

    ''' <summary>
    ''' Offline and banned users can't be written to, raced or moderated.
    ''' </summary>
    Private Sub Row_Click(sender As Object, e As EventArgs) Handles Me.Click, Label1.Click, Label2.Click, PictureBox1.Click
        RaiseEvent ClickedOn(UserName, State <> 0 AndAlso State <> 5, Me)
    End Sub

    Private Sub Row_MouseEnter(sender As Object, e As EventArgs) Handles Me.MouseEnter, Label1.MouseEnter, Label2.MouseEnter, PictureBox1.MouseEnter
        RaiseEvent Entered(Me)
    End Sub

    Private Sub Row_MouseLeave(sender As Object, e As EventArgs) Handles Me.MouseLeave, Label1.MouseLeave, Label2.MouseLeave, PictureBox1.MouseLeave
        ' Moving onto a label inside the row is no leaving.
        If Not Me.ClientRectangle.Contains(Me.PointToClient(Control.MousePosition)) Then
            RaiseEvent Lefted(Me)
        End If
    End Sub

End Class
