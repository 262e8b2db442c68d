Public Class rooms
    ' Conversation gets one line per room from the server's "setRooms" line (Form1).
End Class
