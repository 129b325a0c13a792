Imports System.Configuration
Imports System.IO

''' <summary>
''' Runs the real Main form on a root folder of the test's own: the stand-ins of stubs/root, with
''' the Settings.ini and templates that the build copies beside the program, and the sc stand-in of
''' stubs/bin first on PATH, keeping its services under the root.
''' </summary>
Public Class MainTests
    Implements IDisposable

    ''' <summary>
    ''' Services whose state folders Dispose looks for and removes, and whose pid files the Start
    ''' and Stop tests read.
    ''' </summary>
    Private Shared ReadOnly ServiceNames As String() = {"OutputTimeApache", "OutputTimeMySQL", "OutputTimeNotification"}
    ''' <summary>
    ''' Every test works on this same fixed folder; the constructor deletes and rebuilds it, so each
    ''' test begins from a fresh copy.
    ''' </summary>
    Private ReadOnly _root As String = Path.Combine(Path.GetTempPath(), "otsm-test")
    ''' <summary>
    ''' Given to sc through SC_STATE; the tests read each installed service's binPath, command and
    ''' pid from its subfolder here.
    ''' </summary>
    Private ReadOnly _state As String = Path.Combine(_root, "sc")

    Public Sub New()
        Dim built As String = AppDomain.CurrentDomain.BaseDirectory
        ' stubs is resolved as four folders above the build output.
        Dim stubs As String = Path.GetFullPath(Path.Combine(built, "../../../../stubs"))
        If Directory.Exists(_root) Then
            Directory.Delete(_root, True)
        End If
        Directory.CreateDirectory(_root)
        ' The trailing /. copies the contents of stubs/root into _root rather than the folder
        ' itself; the settings folder and Settings.ini come from the build output.
        Process.Start("cp", String.Format("-r ""{0}/root/."" ""{1}/settings"" ""{1}/Settings.ini"" ""{2}""", stubs, built, _root)).WaitForExit()

        ' Points the program's RootPath at this root through the test assembly's own config file.
        Dim map As New ExeConfigurationFileMap With {.ExeConfigFilename = AppDomain.CurrentDomain.SetupInformation.ConfigurationFile}
        Dim config As Configuration = ConfigurationManager.OpenMappedExeConfiguration(map, ConfigurationUserLevel.None)
        ' Removed before Add so RootPath ends up holding only this root.
        config.AppSettings.Settings.Remove("RootPath")
        config.AppSettings.Settings.Add("RootPath", _root)
        config.Save()
        ' Drops the cached appSettings so the program's next read sees the saved RootPath.
        ConfigurationManager.RefreshSection("appSettings")

        Directory.SetCurrentDirectory(_root)
        Environment.SetEnvironmentVariable("SC_STATE", _state)
        ' PATH and SC_STATE persist in the process between tests, so stubs/bin is put first only
        ' once; the entries are joined with ':'.
        If Not Environment.GetEnvironmentVariable("PATH").StartsWith(stubs) Then
            Environment.SetEnvironmentVariable("PATH", Path.Combine(stubs, "bin") + ":" + Environment.GetEnvironmentVariable("PATH"))
        End If
    End Sub

    Public Sub Dispose() Implements IDisposable.Dispose
        ' Only services with a state folder left are uninstalled, through the program's own
        ' Service module.
        For Each name In ServiceNames
            If Directory.Exists(Path.Combine(_state, name)) Then
                Service.UninstallService(name)
            End If
        Next
        ' Leaves _root so that the next constructor can delete it.
        Directory.SetCurrentDirectory(Path.GetTempPath())
    End Sub

    Private Function Text(ParamArray parts() As String) As String
        Return File.ReadAllText(Path.Combine(_root, Path.Combine(parts)))
    End Function

    ''' <summary>
    ''' Clicks a control as a user does: the Start and Stop buttons are hidden, their pictures take
    ''' the clicks.
    ''' </summary>
    Private Shared Sub Click(ByVal control As Control)
        ' OnClick is protected, so it is called through reflection, which raises Click even on a
        ' control that is not visible.
        GetType(Control).GetMethod("OnClick", Reflection.BindingFlags.Instance Or Reflection.BindingFlags.NonPublic).Invoke(control, {EventArgs.Empty})
    End Sub

    <Fact>
    Sub LoadRewritesConfigurationFromSettings()
        ' Only WebPort and LocalDBPassword are set here, so 9001 and secret in the checks below
        ' trace back to this file.
        File.WriteAllText(Path.Combine(_root, "Settings.ini"),
                          "[SETTINGS]" & vbLf & "WebPort=9001" & vbLf & "[DBCONFIG]" & vbLf & "LocalDBPassword=secret" & vbLf)

        Using form As New Main()
            ' Show raises Load, which writes the files; disposing at once leaves only those files
            ' to check.
            form.Show()
        End Using

        Dim httpd As String = Text("apache2", "conf", "httpd.conf")
        Assert.Contains("Listen 9001", httpd)
        Assert.Contains("DocumentRoot """ + Path.Combine(_root, "www") + """", httpd)
        ' No unreplaced { placeholder may remain in httpd.conf.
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
        ' The expected log_path is quoted, with a backslash just before the closing quote.
        Assert.Equal("""" + Path.Combine(_root, "log") + "\""", conf.Read("log_path", "notification", Nothing))
    End Sub

    <Fact>
    Sub LoadKeepsLiveConfigurationWhenItsTemplateIsMissing()
        ' With the php.ini template gone, Load must leave the live php.ini as it was.
        File.Delete(Path.Combine(_root, "settings", "php.ini"))
        File.WriteAllText(Path.Combine(_root, "php", "php.ini"), "working")

        Using form As New Main()
            form.Show()
        End Using

        Assert.Equal("working", Text("php", "php.ini"))
    End Sub

    <Fact>
    Sub StartInstallsAndStartsEnabledServices()
        Using form As New Main()
            form.Show()
            Click(form.picStart)

            ' The form's Tag holds its state as the text Running or Stopped.
            Assert.Equal("Running", form.Tag)
            Assert.Equal("Running", form.lblApacheServiceStatus.Text)
            Assert.Equal("Running", form.lblMySQLServiceStatus.Text)
            Assert.Equal("http://localhost:8123", form.lnkStatus.Text)
        End Using

        ' The expected paths join _root with / and the rest with \, as the program builds them.
        Assert.Equal("""" + _root + "/apache2\bin\outputtime_httpd.exe"" -k runservice", Text("sc", "OutputTimeApache", "binPath"))
        Assert.Equal("""" + _root + "/mysql\bin\outputtime_mysqld.exe"" OutputTimeMySQL", Text("sc", "OutputTimeMySQL", "binPath"))
        Assert.Equal("""" + _root + "/mysqlfail.bat""", Text("sc", "OutputTimeMySQL", "command"))
        Assert.Equal("""" + _root + "/srvany.exe""", Text("sc", "OutputTimeNotification", "binPath"))
        ' A pid file for each service shows that all three were started.
        Assert.All(ServiceNames, Sub(name) Assert.True(File.Exists(Path.Combine(_state, name, "pid"))))

        Dim batch As String = _root + "/www/application\third_party\webhook\ot-notification.bat"
        Assert.Equal("""" + batch + """", RegistryHelper.GetValue("SYSTEM\CurrentControlSet\Services\OutputTimeNotification\Parameters", "Application"))
        Assert.StartsWith("""" + _root + "/php/outputtime_php.exe""", File.ReadAllText(batch.Replace("\", "/")))
        ' The trailing ; lets the last PATH entry match the ;...; pattern too.
        Dim envPath As String = RegistryHelper.GetValue("SYSTEM\CurrentControlSet\Control\Session Manager\Environment", "PATH") + ";"
        Assert.Contains(";" + _root + "/apache2/bin\;", envPath)
        Assert.Contains(";" + _root + "/php\;", envPath)
        Assert.Contains(";" + _root + "/mysql/bin\;", envPath)

        ' BackupDB waits for mysqldump, so the dump is whole once Start returns.
        Dim dump As String = File.ReadAllText(Directory.GetFiles(Path.Combine(_root, "backup"), "outputtime-backup-*.sql").Single())
        Assert.Contains("CREATE TABLE `settings`", dump)
        Assert.Contains("-- Dump completed", dump)
    End Sub

    <Fact>
    Sub StartWithMissingBinaryShowsTheErrorAndStaysStopped()
        File.Delete(Path.Combine(_root, "apache2", "bin", "outputtime_httpd.exe"))

        Using form As New Main()
            form.Show()
            Click(form.picStart)

            Assert.EndsWith("outputtime_httpd.exe file not exists!", form.lblStatus.Text)
            Assert.Equal("Stopped", form.Tag)
            Assert.False(form.lnkStatus.Visible)
        End Using
    End Sub

    <Fact>
    Sub StopRemovesServicesAndEndsTheirProcesses()
        Using form As New Main()
            form.Show()
            Click(form.picStart)
            ' The pids are read before Stop, because removing the services deletes their state
            ' folders and the pid files in them.
            Dim started As Process() = ServiceNames.Select(Function(name) Process.GetProcessById(CInt(Text("sc", name, "pid")))).ToArray()

            Click(form.picStop)

            Assert.Equal("Stopped", form.Tag)
            Assert.Equal("Stopped", form.lblFullStatus.Text)
            Assert.Equal("Stopped", form.lblApacheServiceStatus.Text)
            Assert.Equal("Stopped", form.lblMySQLServiceStatus.Text)
            Assert.Empty(Directory.GetDirectories(_state))
            ' HasExited on the processes captured earlier shows Stop ended them and did not only
            ' delete the services.
            Assert.All(started, Sub(service) Assert.True(service.HasExited))
        End Using
    End Sub

    <Fact>
    Sub InstallServiceFailsWhenScFails()
        ' The second create of the same name exits non-zero, so InstallService returns False
        ' before it runs any further sc call; Dispose then removes the service left by the first
        ' call.
        Assert.True(Service.InstallService("OutputTimeApache", "Test", "Test", "true", Nothing))
        Assert.False(Service.InstallService("OutputTimeApache", "Test", "Test", "true", Nothing))
    End Sub
End Class
