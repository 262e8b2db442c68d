''' <summary>
''' Loads a named group's permissions from the matching section of iniPermissions. The constructor
''' sets Name before loading because the lookup uses it. Each load clears the list first. A key set
''' to "True" is kept as is, and "False" becomes "!" plus the key. Any other value is skipped.
''' </summary>
Public Class Usergroup

    Private _Name As String
    Public Property Name As String
        Get
            Return _Name
        End Get
        Private Set(value As String)
            _Name = value
        End Set
    End Property

    Private _Permissions As New List(Of String)
    Public Property Permission As List(Of String)
        Get
            Return _Permissions
        End Get
        Private Set(value As List(Of String))

        End Set
    End Property

    Sub New(NewName As String)
        Name = NewName
        getPermissions()
    End Sub

    Sub getPermissions()
        _Permissions.Clear()
        For Each x In iniPermissions.Sections(_Name).KeyValues
            If x.Value = "True" Then
                _Permissions.Add(x.Key)
            ElseIf x.Value = "False" Then
                _Permissions.Add("!" & x.Key)
            End If
        Next
    End Sub

End Class
