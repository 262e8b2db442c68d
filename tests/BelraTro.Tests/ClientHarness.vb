' Shared helper for the client tests. Usage:
'   ClientHarness.Run(Sub(f)                          ' f: this run's default forms (f.Form4, f.Form1, f.MainWindow, f.onlinelist, ...)
'                         Using server As New TestServer()
'                             ClientHarness.Login(f, "0002", "user2")   ' types into Form4 and clicks its login button
'                             Assert.True(ClientHarness.Pump(Function() f.MainWindow.Visible))
'                         End Using
'                     End Sub)
' Run executes the body on a new STA thread, so each run has its own default forms (they are per thread),
' and closes every form it opened at the end, which also ends the client's connection (waiting for its reader thread).
' Pump(condition, timeoutMs) runs Application.DoEvents until condition holds or the time is up and returns
' the condition (the client updates its forms through Invoke from its reader thread, so always Pump).
' WhileModal(act) runs act on a timer while a modal dialog is up, until act returns True.
' Click(control) and KeyDown(control, key) raise the control's event as a user's click or key would.
' The tests use TCP port 41100, so only one test run can go at a time (./build-and-test.sh runs them under Xvfb).
Imports System.Reflection

Friend Module ClientHarness

    Public Sub Run(body As Action(Of BelraTro.My.MyProject.MyForms))
        Dim failure As Exception = Nothing
        Dim t As New Threading.Thread(Sub()
                                          Try
                                              body(BelraTro.My.MyProject.Forms)
                                          Catch ex As Exception
                                              failure = ex
                                          Finally
                                              ' Hidden forms are not in Application.OpenForms under Mono: take every default form made.
                                              Dim made As List(Of Form) = GetType(BelraTro.My.MyProject.MyForms).GetFields().Select(Function(field) TryCast(field.GetValue(BelraTro.My.MyProject.Forms), Form)).Where(Function(form) form IsNot Nothing).ToList()
                                              Dim readers As List(Of Threading.Thread) = made.OfType(Of BelraTro.Form1).Select(Function(c) c.connection_thread).ToList()
                                              For Each form As Form In Application.OpenForms.Cast(Of Form).Union(made).ToList()
                                                  Try
                                                      form.Close()
                                                      form.Dispose()
                                                  Catch
                                                  End Try
                                              Next
                                              ' A hidden Form1 closes without FormClosed under Mono: end its connection, and let
                                              ' the reader thread end (with Application.Exit) before the next run.
                                              For Each c As BelraTro.Form1 In made.OfType(Of BelraTro.Form1)
                                                  c.client.Close()
                                                  ' A tray icon whose Dispose threw would be finalized at exit, after Mono's X11 driver has closed.
                                                  GC.SuppressFinalize(c.NotifyIcon1)
                                              Next
                                              Pump(Function() readers.All(Function(r) Not r.IsAlive), 5000)
                                          End Try
                                      End Sub)
        t.SetApartmentState(Threading.ApartmentState.STA)
        t.Start()
        t.Join()
        If failure IsNot Nothing Then Throw New Exception(failure.Message, failure)
    End Sub

    Public Function Pump(condition As Func(Of Boolean), Optional timeoutMs As Integer = 10000) As Boolean
        Dim limit As Date = Now.AddMilliseconds(timeoutMs)
        While Now < limit
            Application.DoEvents()
            If condition() Then Return True
            Threading.Thread.Sleep(20)
        End While
        Return condition()
    End Function

    ' Runs act on every tick while a modal dialog that the code opens is up; act returns True when done.
    Public Function WhileModal(act As Func(Of Boolean)) As Timer
        Dim t As New Timer With {.Interval = 50}
        AddHandler t.Tick, Sub()
                               If act() Then t.Stop()
                           End Sub
        t.Start()
        Return t
    End Function

    Public Sub Click(control As Control)
        GetType(Control).GetMethod("OnClick", BindingFlags.NonPublic Or BindingFlags.Instance).Invoke(control, {EventArgs.Empty})
    End Sub

    Public Sub KeyDown(control As Control, key As Keys)
        GetType(Control).GetMethod("OnKeyDown", BindingFlags.NonPublic Or BindingFlags.Instance).Invoke(control, {New KeyEventArgs(key)})
    End Sub

    ''' <summary>Shows the login window, fills in 127.0.0.1, ID and password and clicks its login button.</summary>
    Public Sub Login(f As BelraTro.My.MyProject.MyForms, id As String, password As String)
        f.Form4.Show()
        f.Form4.IPInput.Text = "127.0.0.1"
        f.Form4.UNAMEInput.Text = id
        f.Form4.PWInput.Text = password
        Click(f.Form4.Button1)
    End Sub

End Module
