Imports System.Drawing.Text
Imports System.Runtime.InteropServices

''' <summary>
''' The chat font, made from the seguisym resource. GetInstance hands out one Font for each size
''' and style.
''' </summary>
Public Class ChatFont

    Private Shared Fonts As New PrivateFontCollection
    Private Shared Instances As New Dictionary(Of String, Font)

    Public Shared Function GetInstance(ByVal Size As Single, ByVal Style As FontStyle) As Font
        SyncLock Instances
            If Fonts.Families.Length = 0 Then
                Dim data As Byte() = My.Resources.seguisym
                Dim pointer As IntPtr = Marshal.AllocCoTaskMem(data.Length)
                Marshal.Copy(data, 0, pointer, data.Length)
                Fonts.AddMemoryFont(pointer, data.Length)
            End If
            Dim key As String = Size & "|" & Style
            If Not Instances.ContainsKey(key) Then
                Dim family As FontFamily = Fonts.Families(0)
                Dim made As Font = Nothing
                Try
                    If family.IsStyleAvailable(Style) Then
                        made = New Font(family, Size, Style)
                        ' Mono's GDI+ makes the font but can't measure a private family.
                        If made.Height <= 0 Then made = Nothing
                    End If
                Catch
                    made = Nothing
                End Try
                ' The font file holds the regular style only; other styles, and a family the
                ' graphics library can't use, come from the installed font of the same name.
                If made Is Nothing Then made = New Font(family.Name, Size, Style)
                Instances(key) = made
            End If
            Return Instances(key)
        End SyncLock
    End Function

End Class
