Public Class Home
    ' lbx_useronline is filled by Form1 from the server's "setUsers" line.
End Class
