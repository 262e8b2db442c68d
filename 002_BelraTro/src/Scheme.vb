''' <summary>
''' The colour scheme: a light or dark background and the accent colours. The background is one
''' for the whole program, so the Scheme of MainWindow and the one of Form1 agree.
''' </summary>
Public Class Scheme

    Public Enum Akzent
        Foreground
        Orange
        SP_JTurn
        WP_Cobalt
        WP_Green
        WP_Red
        iP5n_Graphite
    End Enum

    Private Shared Background As Color = Color.White
    Private Shared ReadOnly Dunkel As Color = Color.FromArgb(30, 30, 30)

    ''' <summary>
    ''' Foreground is the text colour for the current background: GrayText on white, white on
    ''' dark (the two colours MainWindow.Desigual recolours).
    ''' </summary>
    Public Function getAkzent(ByVal _Akzent As Akzent) As Color
        Select Case _Akzent
            Case Akzent.Orange
                Return Color.FromArgb(250, 104, 0)
            Case Akzent.SP_JTurn
                Return Color.FromArgb(26, 188, 156)
            Case Akzent.WP_Cobalt
                Return Color.FromArgb(0, 80, 239)
            Case Akzent.WP_Green
                Return Color.FromArgb(96, 169, 23)
            Case Akzent.WP_Red
                Return Color.FromArgb(229, 20, 0)
            Case Akzent.iP5n_Graphite
                Return Color.FromArgb(58, 58, 60)
            Case Else
                If Background = Color.White Then
                    Return SystemColors.GrayText
                Else
                    Return Color.White
                End If
        End Select
    End Function

    ''' <summary>
    ''' The accent named in "/mq|flow|text|Name", e.g. "WP_Red"; an unknown name gives Foreground,
    ''' which the status line shows in the current accent.
    ''' </summary>
    Public Function getAkzentByName(ByVal Name As String) As Akzent
        Dim result As Akzent
        If [Enum].TryParse(Name, True, result) Then
            Return result
        End If
        Return Akzent.Foreground
    End Function

    Public Function getBackground() As Color
        Return Background
    End Function

    Public Sub setBackground(ByVal Dark As Boolean)
        If Dark Then
            Background = Dunkel
        Else
            Background = Color.White
        End If
    End Sub

End Class
