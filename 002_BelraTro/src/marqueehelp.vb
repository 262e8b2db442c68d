Public Class marqueehelp

End Class
