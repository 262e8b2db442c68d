' Per-client record with no behaviour of its own: login and display fields, plus the client's
' network stream and the text writer and reader for its traffic.
Imports System.Net.Sockets
Imports System.IO

Public Class NewConnection

    Public Nick As String
    Public Password As String

    Public Stream As NetworkStream

    'streams to deal with network traffic
    Public wStream As StreamWriter
    Public rStream As StreamReader

    Public shortNick As String
    Public ID As String
    Public Version As String
    Public Group As String
    Public Vanished As Boolean
    Public CID As String
    Public Prefix As String
    Public Color As String

End Class
