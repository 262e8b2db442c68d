''' <summary>
''' A reusable form for writing a private message to one user and handing it to Form1.SendPN.
''' Initiate puts the recipient in Label4, stores the important flag, applies the colour scheme and
''' shows the form. Sending, by button or Enter, builds the message from those values, then clears
''' the text and hides the form.
''' </summary>
Public Class NewPN
    Private pn As String
    Dim importantmode As Boolean = False
    Public Sub Desigual()
        Me.BackColor = MainWindow.SchemeBase.getBackground
        pntext.BackColor = MainWindow.SchemeBase.getBackground()
        ' Controls are coloured by their AccessibleDescription: "bw" takes the foreground accent,
        ' "colored" the PrismaAkzent accent, and any other keeps its colour.
        For Each cnt As Control In Me.Controls
            Select Case cnt.AccessibleDescription
                Case "bw"
                    cnt.ForeColor = MainWindow.SchemeBase.getAkzent(Scheme.Akzent.Foreground)
                Case "colored"
                    cnt.ForeColor = MainWindow.SchemeBase.getAkzent(MainWindow.PrismaAkzent)
            End Select
        Next
        sendPn.ForeColor = SystemColors.ControlText
    End Sub
    Public Sub Initiate(ByVal User As String, ByVal Important As Boolean)
        Me.Label4.Text = User
        ' The send handler reads this flag, so it must be set before the form is shown.
        importantmode = Important
        Desigual()
        Me.Show()
    End Sub

    Private Sub sendPn_Click(sender As Object, e As EventArgs) Handles sendPn.Click
        Try
            If importantmode = False Then
                ' For recipient "bob" and text "hi", this gives "@|bob|hi"; important mode gives
                ' "/ipn @|bob|hi".
                pn = "@|" + Me.Label4.Text + "|" + pntext.Text
            Else
                pn = "/ipn @|" + Me.Label4.Text + "|" + pntext.Text
            End If
            Form1.SendPN(pn)
            ' Clearing the text also disables sendPn through pntext_TextChanged.
            pntext.Text = ""
            Me.Hide()
        Catch ex As Exception

        End Try
    End Sub

    ''' <summary>
    ''' Cancelling a user's close keeps this instance alive so Initiate can show it again for the next
    ''' recipient; an application exit or Windows shutdown closes it.
    ''' </summary>
    Private Sub NewPN_FormClosing(sender As Object, e As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing
        If e.CloseReason = CloseReason.UserClosing Then
            Me.Hide()
            e.Cancel = True
        End If
    End Sub

    Private Sub pntext_KeyDown(sender As Object, e As System.Windows.Forms.KeyEventArgs) Handles pntext.KeyDown
        If e.KeyCode = Keys.Enter Then
            ' Enter on an empty box does nothing; otherwise it takes the same path as a click.
            If pntext.Text = String.Empty Then
                Return
            Else
                Me.sendPn.PerformClick()
            End If
        End If
    End Sub

    Private Sub pntext_TextChanged(sender As Object, e As EventArgs) Handles pntext.TextChanged
        If pntext.Text = String.Empty Then
            sendPn.Enabled = False
        Else
            sendPn.Enabled = True
        End If
    End Sub
End Class
