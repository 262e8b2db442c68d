' Stand-in for the outside INI library that the server and the management import: a small
' working reader and writer of [section] and key=value lines, keeping the file's order.
Imports System.IO
Imports System.Text

Namespace INILib

    Public Class IniFile
        Public ReadOnly Property Sections As New IniFileSectionList

        Public Sub LoadFile(path As String)
            Sections.Clear()
            Dim current As IniFileSection = Nothing
            For Each line As String In File.ReadAllLines(path, Encoding.UTF8)
                Dim trimmed As String = line.Trim()
                If trimmed = "" OrElse trimmed.StartsWith(";") Then Continue For
                If trimmed.StartsWith("[") AndAlso trimmed.EndsWith("]") Then
                    current = New IniFileSection(Me, trimmed.Substring(1, trimmed.Length - 2), Nothing)
                    Sections.Add(current)
                ElseIf current IsNot Nothing AndAlso trimmed.Contains("=") Then
                    Dim pair As New IniFileKeyValuePair
                    pair.Key = trimmed.Substring(0, trimmed.IndexOf("="c))
                    pair.Value = trimmed.Substring(trimmed.IndexOf("="c) + 1)
                    current.KeyValues.Add(pair)
                End If
            Next
        End Sub

        Public Sub Save(path As String)
            Dim text As New StringBuilder
            For Each section As IniFileSection In Sections
                text.AppendLine("[" & section.SectionName & "]")
                For Each pair As IniFileKeyValuePair In section.KeyValues
                    text.AppendLine(pair.Key & "=" & pair.Value)
                Next
                text.AppendLine()
            Next
            File.WriteAllText(path, text.ToString(), New UTF8Encoding(False))
        End Sub
    End Class

    Public Class IniFileSection
        Public Property SectionName As String
        Public ReadOnly Property KeyValues As New IniFileKeyValueList

        ''' <summary>Makes a section named name, holding copies of the given pairs (none if Nothing).</summary>
        Public Sub New(file As IniFile, name As String, pairs As IniFileKeyValueList)
            SectionName = name
            If pairs Is Nothing Then Return
            For Each pair As IniFileKeyValuePair In pairs
                KeyValues.Add(New IniFileKeyValuePair With {.Key = pair.Key, .Value = pair.Value})
            Next
        End Sub
    End Class

    Public Class IniFileKeyValuePair
        Public Property Key As String
        Public Property Value As String
    End Class

    Public Class IniFileSectionList
        Inherits List(Of IniFileSection)

        Default Public Overloads ReadOnly Property Item(name As String) As IniFileSection
            Get
                Return Find(Function(s) s.SectionName = name)
            End Get
        End Property
    End Class

    Public Class IniFileKeyValueList
        Inherits List(Of IniFileKeyValuePair)

        Default Public Overloads ReadOnly Property Item(key As String) As IniFileKeyValuePair
            Get
                Return Find(Function(p) p.Key = key)
            End Get
        End Property
    End Class

End Namespace
