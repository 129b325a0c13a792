Imports System.IO

''' <summary>
''' Reads and writes key=value entries under [section] headers of an INI file. Section and key
''' names match without regard to case.
''' </summary>
Public Class IniFile
    Dim _path As String

    Public Sub New(ByVal iniPath As String)
        _path = iniPath
    End Sub

    ''' <summary>
    ''' Gives the value of key in section, or defaultValue when the file, section or key is missing.
    ''' </summary>
    Public Function Read(ByVal key As String, ByVal section As String, ByVal defaultValue As String) As String
        Dim lines As List(Of String) = ReadLines()
        Dim index As Integer = FindKey(lines, key, section, Nothing)

        If index < 0 Then
            Return defaultValue
        End If

        Return lines(index).Substring(lines(index).IndexOf("=") + 1).Trim()
    End Function

    ''' <summary>
    ''' Sets key in section to value, adding the file, section or key where missing and keeping the
    ''' other lines.
    ''' </summary>
    Public Sub Write(ByVal key As String, ByVal value As String, ByVal section As String)
        Dim lines As List(Of String) = ReadLines()
        Dim sectionEnd As Integer = -1
        Dim index As Integer = FindKey(lines, key, section, sectionEnd)
        Dim entry As String = key + "=" + value

        If index >= 0 Then
            lines(index) = entry
        Else
            If sectionEnd < 0 Then
                lines.Add("[" + section + "]")
                sectionEnd = lines.Count
            End If
            lines.Insert(sectionEnd, entry)
        End If

        File.WriteAllLines(_path, lines)
    End Sub

    Private Function ReadLines() As List(Of String)
        If Not File.Exists(_path) Then
            Return New List(Of String)
        End If
        Return New List(Of String)(File.ReadAllLines(_path))
    End Function

    ''' <summary>
    ''' Gives the line index of key in section, or -1. sectionEnd is set to the index after the
    ''' section's last non-blank line, or -1 when the section is missing.
    ''' </summary>
    Private Function FindKey(ByVal lines As List(Of String), ByVal key As String, ByVal section As String, ByRef sectionEnd As Integer) As Integer
        Dim inSection As Boolean = False
        sectionEnd = -1

        For i As Integer = 0 To lines.Count - 1
            Dim text As String = lines(i).Trim()

            If text.StartsWith("[") AndAlso text.EndsWith("]") Then
                If inSection Then
                    Exit For
                End If
                inSection = String.Equals(text.Substring(1, text.Length - 2).Trim(), section, StringComparison.OrdinalIgnoreCase)
                If inSection Then
                    sectionEnd = i + 1
                End If
            ElseIf inSection AndAlso text.Length > 0 Then
                sectionEnd = i + 1
                If text.Contains("=") AndAlso String.Equals(text.Substring(0, text.IndexOf("=")).Trim(), key, StringComparison.OrdinalIgnoreCase) Then
                    Return i
                End If
            End If
        Next

        Return -1
    End Function
End Class
