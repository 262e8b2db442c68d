' Test helper (also linked into the client tests): the built server on 127.0.0.1:41100 with temp copies of the sample data.
Public Class TestServer
    Implements IDisposable

    Public ReadOnly Property UserFile As String
    Public ReadOnly Property PermissionsFile As String
    Private ReadOnly proc As Process
    Private ReadOnly buffer As New System.Text.StringBuilder

    Public Shared Function RepoRoot() As String
        Dim dir As String = IO.Path.GetDirectoryName(GetType(TestServer).Assembly.Location)
        While Not IO.File.Exists(IO.Path.Combine(dir, "BelraTro.slnx"))
            dir = IO.Path.GetDirectoryName(dir)
        End While
        Return dir
    End Function

    ''' <summary>Starts the server with the two paths as arguments, or (viaPrompts) answers its prompts: first a missing file, then the two paths.</summary>
    Public Sub New(Optional viaPrompts As Boolean = False)
        Dim root As String = RepoRoot()
        Dim temp As String = IO.Path.Combine(IO.Path.GetTempPath(), "prism" & Guid.NewGuid().ToString("N"))
        IO.Directory.CreateDirectory(temp)
        For Each f As String In IO.Directory.GetFiles(IO.Path.Combine(root, "001_prismServer", "data"), "*.festival")
            IO.File.Copy(f, IO.Path.Combine(temp, IO.Path.GetFileName(f)))
        Next
        _UserFile = IO.Path.Combine(temp, "user.festival")
        _PermissionsFile = IO.Path.Combine(temp, "permissions.festival")
        Dim info As New ProcessStartInfo("mono", """" & IO.Path.Combine(root, "001_prismServer/src/bin/Debug/net48/prismServer.exe") & If(viaPrompts, "", """ """ & UserFile & """ """ & PermissionsFile) & """")
        info.UseShellExecute = False
        info.RedirectStandardInput = True
        info.RedirectStandardOutput = True
        info.WorkingDirectory = temp
        proc = Process.Start(info)
        AddHandler proc.OutputDataReceived, Sub(s, e)
                                                SyncLock buffer
                                                    buffer.AppendLine(e.Data)
                                                End SyncLock
                                            End Sub
        proc.BeginOutputReadLine()
        If viaPrompts Then
            Command(IO.Path.Combine(temp, "fehlt.festival"))
            Command(UserFile)
            Command(PermissionsFile)
        End If
        Dim limit As Date = Now.AddSeconds(20)
        While Not Listening()
            If proc.HasExited OrElse Now > limit Then Throw New Exception("Server not listening: " & Output())
            Threading.Thread.Sleep(100)
        End While
    End Sub

    Private Shared Function Listening() As Boolean
        ' /proc/net/tcp rows: local address (port 41100 = A08C) and state (0A = listening)
        Return {"/proc/net/tcp", "/proc/net/tcp6"}.Any(Function(f) IO.File.ReadAllLines(f).Any(Function(l) l.Contains(":A08C ") AndAlso l.Split({" "c}, StringSplitOptions.RemoveEmptyEntries)(3) = "0A"))
    End Function

    Public Sub Command(line As String)
        proc.StandardInput.WriteLine(line)
        proc.StandardInput.Flush()
    End Sub

    Public Function Output() As String
        SyncLock buffer
            Return buffer.ToString()
        End SyncLock
    End Function

    ''' <summary>Connects and sends "id:SHA1(password):version".</summary>
    Public Function Login(id As String, password As String, Optional version As String = "8") As TestClient
        Dim sha1 As New Security.Cryptography.SHA1CryptoServiceProvider
        Dim client As New TestClient
        client.Send(id & ":" & BitConverter.ToString(sha1.ComputeHash(Text.Encoding.Default.GetBytes(password))) & ":" & version)
        Return client
    End Function

    ''' <summary>Waits (up to 10 s) for the server to end by itself; returns its exit code.</summary>
    Public Function WaitForExit() As Integer
        If Not proc.WaitForExit(10000) Then Throw New TimeoutException("Server still running")
        Return proc.ExitCode
    End Function

    Public Sub Dispose() Implements IDisposable.Dispose
        If Not proc.HasExited Then proc.Kill()
        proc.WaitForExit()
        While Listening()
            Threading.Thread.Sleep(100)
        End While
    End Sub
End Class

Public Class TestClient
    Private ReadOnly tcp As New Net.Sockets.TcpClient("127.0.0.1", 41100)
    Private ReadOnly writer As New IO.StreamWriter(tcp.GetStream())
    Private ReadOnly lines As New Concurrent.BlockingCollection(Of String)

    Public Sub New()
        Dim reader As New IO.StreamReader(tcp.GetStream())
        Dim t As New Threading.Thread(Sub()
                                          Try
                                              Dim line As String = reader.ReadLine()
                                              While line IsNot Nothing
                                                  lines.Add(line)
                                                  line = reader.ReadLine()
                                              End While
                                          Catch
                                          End Try
                                      End Sub)
        t.IsBackground = True
        t.Start()
    End Sub

    Public Sub Send(line As String)
        writer.WriteLine(line)
        writer.Flush()
    End Sub

    Public Function WaitFor(text As String, Optional timeoutMs As Integer = 5000) As String
        Dim limit As Date = Now.AddMilliseconds(timeoutMs)
        Dim line As String = Nothing, skipped As String = ""
        While lines.TryTake(line, Math.Max(0, CInt((limit - Now).TotalMilliseconds)))
            If line.Contains(text) Then Return line
            skipped &= vbLf & line
        End While
        Throw New TimeoutException("No line containing '" & text & "' received; got:" & skipped)
    End Function

    Public Sub Close()
        tcp.Close()
    End Sub
End Class
