Imports System.Configuration
Imports System.IO

''' <summary>
''' Runs the real Main form on a root folder of the test's own, built from the Settings.ini and
''' templates that the build copies beside the program.
''' </summary>
Public Class MainTests
    Implements IDisposable

    Private ReadOnly _root As String = Path.Combine(Path.GetTempPath(), "otsm-" + Guid.NewGuid().ToString("N"))

    Public Sub New()
        Dim built As String = AppDomain.CurrentDomain.BaseDirectory
        Directory.CreateDirectory(Path.Combine(_root, "settings"))
        For Each template In Directory.GetFiles(Path.Combine(built, "settings"))
            File.Copy(template, Path.Combine(_root, "settings", Path.GetFileName(template)))
        Next
        File.Copy(Path.Combine(built, "Settings.ini"), Path.Combine(_root, "Settings.ini"))
        For Each folder In {"apache2\conf", "mysql", "php", "www"}
            Directory.CreateDirectory(Path.Combine(_root, folder.Replace("\", "/")))
        Next

        ' Points the program's RootPath at this root through the test assembly's own config file.
        Dim map As New ExeConfigurationFileMap With {.ExeConfigFilename = AppDomain.CurrentDomain.SetupInformation.ConfigurationFile}
        Dim config As Configuration = ConfigurationManager.OpenMappedExeConfiguration(map, ConfigurationUserLevel.None)
        config.AppSettings.Settings.Remove("RootPath")
        config.AppSettings.Settings.Add("RootPath", _root)
        config.Save()
        ConfigurationManager.RefreshSection("appSettings")
        Directory.SetCurrentDirectory(_root)
    End Sub

    Public Sub Dispose() Implements IDisposable.Dispose
        Directory.SetCurrentDirectory(Path.GetTempPath())
        Directory.Delete(_root, True)
    End Sub

    Private Function Text(ParamArray parts() As String) As String
        Return File.ReadAllText(Path.Combine(_root, Path.Combine(parts)))
    End Function

    <Fact>
    Sub LoadRewritesConfigurationFromSettings()
        File.WriteAllText(Path.Combine(_root, "Settings.ini"),
                          "[SETTINGS]" & vbLf & "WebPort=9001" & vbLf & "[DBCONFIG]" & vbLf & "LocalDBPassword=secret" & vbLf)

        Using form As New Main()
            form.Show()
        End Using

        Dim httpd As String = Text("apache2", "conf", "httpd.conf")
        Assert.Contains("Listen 9001", httpd)
        Assert.Contains("DocumentRoot """ + Path.Combine(_root, "www") + """", httpd)
        Assert.DoesNotContain("{", httpd)
        Dim myIni As String = Text("mysql", "my.ini")
        Assert.Contains("port=4406", myIni)
        Assert.Contains("datadir=""" + Path.Combine(_root, "mysql_data") + """", myIni)
        Assert.Contains("extension_dir = """ + _root + "/php/ext""", Text("php", "php.ini"))

        Assert.Contains("--port=4406 --user=root --password=secret shutdown", Text("mysqlshutdown.bat"))
        Dim fail As String = Text("mysqlfail.bat")
        Assert.Contains("net start OutputTimeMySQL", fail)
        Assert.Contains("--password=secret --database outputtime > """ + Path.Combine(_root, "mysqlfail.log") + """", fail)

        Dim conf As New IniFile(Path.Combine(_root, "www", "conf.ini"))
        Assert.Equal("localhost:4406", conf.Read("hostname", "database", Nothing))
        Assert.Equal("root", conf.Read("username", "database", Nothing))
        Assert.Equal("secret", conf.Read("password", "database", Nothing))
        Assert.Equal("outputtime", conf.Read("database", "database", Nothing))
        Assert.Equal("8124", conf.Read("port", "notification", Nothing))
        Assert.Equal("localhost", conf.Read("address", "notification", Nothing))
        Assert.Equal("""" + Path.Combine(_root, "log") + "\""", conf.Read("log_path", "notification", Nothing))
    End Sub
End Class
