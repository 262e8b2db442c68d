Public Class Placeholder
    <Xunit.Fact>
    Public Sub Runs()
    End Sub
End Class
