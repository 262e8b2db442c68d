' Stand-in for the Windows shell's jump list (System.Windows.Shell.JumpList and JumpTask of WPF's
' PresentationFramework, which Mono lacks): the tasks are kept in JumpItems, and Apply has no
' taskbar to hand them to here.

Namespace System.Windows.Shell

    Public Class JumpTask
        Public Property Title As String
        Public Property Arguments As String
        Public Property ApplicationPath As String
        Public Property IconResourcePath As String
        Public Property CustomCategory As String
    End Class

    Public Class JumpList
        Public ReadOnly Property JumpItems As New Global.System.Collections.Generic.List(Of JumpTask)

        Public Sub Apply()
        End Sub
    End Class

End Namespace
