Imports System.IO

''' <summary>
''' xUnit builds a new instance for each test, so every test gets its own temp file, which
''' GetTempFileName creates empty and Dispose deletes.
''' </summary>
Public Class IniFileTests
    Implements IDisposable

    Private ReadOnly _path As String = Path.GetTempFileName()

    Public Sub Dispose() Implements IDisposable.Dispose
        File.Delete(_path)
    End Sub

    <Fact>
    Sub ReadGivesDefaultForMissingFileSectionOrKey()
        ' The file is removed so Read goes through the missing-file branch of ReadLines and gives
        ' the default.
        File.Delete(_path)
        Assert.Equal("d", New IniFile(_path).Read("key", "A", "d"))

        File.WriteAllText(_path, "[A]" & vbLf & "other=1" & vbLf & "[B]" & vbLf & "key=2" & vbLf)
        ' key exists only under [B]; FindKey leaves [A] at the [B] header without a match, so the
        ' default comes back.
        Assert.Equal("d", New IniFile(_path).Read("key", "A", "d"))
        Assert.Equal("d", New IniFile(_path).Read("key", "C", "d"))
        ' KEY and b still find key=2, since section and key names are compared with
        ' OrdinalIgnoreCase.
        Assert.Equal("2", New IniFile(_path).Read("KEY", "b", "d"))
    End Sub

    <Fact>
    Sub WriteReplacesValueInItsSectionAndKeepsOtherLines()
        ' The note line and the blank line between sections must survive both writes unchanged.
        File.WriteAllText(_path, "; note" & vbLf & "[A]" & vbLf & "key = 1" & vbLf & vbLf & "[B]" & vbLf & "key=2" & vbLf)
        Dim ini As New IniFile(_path)
        ini.Write("key", "3", "B")
        ' new is not in [A], so it is inserted after [A]'s last non-blank line (index 3), ahead of
        ' the blank line; key=3 has replaced key=2 in [B].
        ini.Write("new", "4", "A")

        Assert.Equal({"; note", "[A]", "key = 1", "new=4", "", "[B]", "key=3"}, File.ReadAllLines(_path))
    End Sub

    <Fact>
    Sub WriteAddsFileAndSection()
        File.Delete(_path)
        Dim ini As New IniFile(_path)
        ' With no file, each Write appends its [section] header and then its key at the end of the
        ' list.
        ini.Write("port", "8124", "notification")
        ini.Write("hostname", "localhost", "database")

        Assert.Equal({"[notification]", "port=8124", "[database]", "hostname=localhost"}, File.ReadAllLines(_path))
        Assert.Equal("8124", ini.Read("port", "notification", ""))
    End Sub
End Class
