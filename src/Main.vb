' Runs a WinForms control panel that installs, checks and removes Windows services for a local
' Apache, a MySQL server and a PHP notification socket server. Main_Load reads Settings.ini into
' fields, fills the _services table, writes the MySQL helper batch files and renders config
' templates into each server's folder. It then polls each enabled service to decide whether the
' form opens as Running or Stopped. StartService and StopService walk the same table in enum
' order: start installs each service, while stop backs up and shuts down MySQL, kills the PHP
' processes and uninstalls. The form's Tag, set to "Running" or "Stopped", is the shared state
' that EnableServiceButton reads to set the start and stop controls.
Imports System.IO
Imports System.ServiceProcess
Imports System.Text

Public Class Main
    ''' <summary>
    ''' Member order is the processing order: every loop runs Apache To Notification, so services
    ''' start and stop as Apache, MySQL, Notification. Notification is also the array's row bound,
    ''' so a member added after it is skipped by the loops and has no row.
    ''' </summary>
    Enum ServiceType
        Apache
        MySQL
        Notification
    End Enum

    ''' <summary>
    ''' Columns of the _services table. Enabled, as the last member, sets the column bound of the
    ''' array.
    ''' </summary>
    Enum ServiceCategory
        ServiceName
        DisplayName
        Description
        ExePath
        Arguments
        SuccessMessage
        ServiceStopMessage
        FailureBatchFile
        Enabled
    End Enum

    ''' <summary>
    ''' VB array bounds are inclusive, so this holds a row for each ServiceType and a column for
    ''' each ServiceCategory, up to the last member of each. Unset cells stay Nothing, as
    ''' FailureBatchFile does for Apache and Notification.
    ''' </summary>
    Private _services(ServiceType.Notification, ServiceCategory.Enabled) As String
    Dim _scriptDir As String
    ''' <summary>
    ''' Used both to build _phpExe and by name in CloseExe, so the PHP binary launched by the
    ''' notification batch and the one killed on stop stay the same.
    ''' </summary>
    Dim _phpProcess As String = "outputtime_php.exe"
    Dim _mysqlProcess As String = "outputtime_mysqld.exe"
    Dim _phpExe, _urlBase As String
    Dim _webPort, _sqlPort, _notifyAddress, _notifyPort As String
    ''' <summary>
    ''' ReadSettings resets this to localhost as well, so no setting changes it. It feeds _urlBase
    ''' and the database hostname written by UpdateSettings.
    ''' </summary>
    Dim _address As String = "localhost"
    Dim _localDBUsername, _localDBPassword, _localDBName As String

    Dim _pathApache, _pathMySQL, _pathPHP As String
    Dim _pathLog, _pathConf, _pathMySQLData, _pathWebRoot, _pathResource, _pathBackup, _srvany As String

    Dim _isApacheEnabled, _isMySqlEnabled, _isNotificationEnabled As Boolean

    Private Sub Main_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Try

            ' An empty or absent RootPath falls back to the executable's folder. ReadSettings must
            ' run after this, because every path it builds is combined with _scriptDir.
            _scriptDir = System.Configuration.ConfigurationManager.AppSettings("RootPath")
            If String.IsNullOrEmpty(_scriptDir) Then
                _scriptDir = Path.GetDirectoryName(Application.ExecutablePath)
            End If

            ReadSettings()
            _urlBase = String.Format("http://{0}:{1}", _address, _webPort)
            _phpExe = Path.Combine(_pathPHP, _phpProcess)

            _services(ServiceType.Apache, ServiceCategory.ServiceName) = "OutputTimeApache"
            _services(ServiceType.Apache, ServiceCategory.DisplayName) = "OutputTime Apache"
            _services(ServiceType.Apache, ServiceCategory.Description) = "Apache/2.4.9 (Win32) PHP/5.5.12"
            ' _pathApache has no trailing backslash, so the "\bin\..." part supplies the
            ' separator.
            _services(ServiceType.Apache, ServiceCategory.ExePath) = _pathApache + "\bin\outputtime_httpd.exe"
            ' The leading space matters: StartService appends this straight after the quoted exe
            ' path to form the service command line.
            _services(ServiceType.Apache, ServiceCategory.Arguments) = " -k runservice"
            _services(ServiceType.Apache, ServiceCategory.SuccessMessage) = "OutputTime Httpd Service installed Successfully."
            _services(ServiceType.Apache, ServiceCategory.ServiceStopMessage) = "Stopping Apache..."
            ' The Boolean is stored in a String cell as "True" or "False". The If tests in the
            ' loops convert it back implicitly.
            _services(ServiceType.Apache, ServiceCategory.Enabled) = _isApacheEnabled

            _services(ServiceType.MySQL, ServiceCategory.ServiceName) = "OutputTimeMySQL"
            _services(ServiceType.MySQL, ServiceCategory.DisplayName) = "OutputTime MySQL"
            _services(ServiceType.MySQL, ServiceCategory.Description) = "OutputTime MySQL"
            _services(ServiceType.MySQL, ServiceCategory.ExePath) = _pathMySQL + "\bin\" + _mysqlProcess
            _services(ServiceType.MySQL, ServiceCategory.Arguments) = " OutputTimeMySQL"
            _services(ServiceType.MySQL, ServiceCategory.SuccessMessage) = "OutputTime MySQL Service installed Successfully."
            _services(ServiceType.MySQL, ServiceCategory.ServiceStopMessage) = "Stopping MySQL..."
            ' Quoted because the path may contain spaces. It is handed to Service.InstallService
            ' as this service's failure batch file; Apache and Notification leave this cell
            ' Nothing.
            _services(ServiceType.MySQL, ServiceCategory.FailureBatchFile) = Chr(34) + Path.Combine(_scriptDir, "mysqlfail.bat") + Chr(34)
            _services(ServiceType.MySQL, ServiceCategory.Enabled) = _isMySqlEnabled

            _services(ServiceType.Notification, ServiceCategory.ServiceName) = "OutputTimeNotification"
            _services(ServiceType.Notification, ServiceCategory.DisplayName) = "OutputTime Notification"
            _services(ServiceType.Notification, ServiceCategory.Description) = "OutputTime Notification"
            ' The Notification service runs srvany with no arguments. StartService writes the
            ' command it actually launches into the service's Parameters registry key.
            _services(ServiceType.Notification, ServiceCategory.ExePath) = _srvany
            _services(ServiceType.Notification, ServiceCategory.Arguments) = ""
            _services(ServiceType.Notification, ServiceCategory.SuccessMessage) = "OutputTime Notification Service installed Successfully."
            _services(ServiceType.Notification, ServiceCategory.ServiceStopMessage) = "Stopping Notification Service..."
            _services(ServiceType.Notification, ServiceCategory.Enabled) = _isNotificationEnabled

            ' Must follow the table fill above, because the failure batch reads the MySQL
            ' ServiceName from _services.
            CreateBatchFile()

            ' Tag must be set before EnableServiceButton, which calls Tag.Equals and would fail on
            ' Nothing.
            Tag = "Stopped"
            ChangeStatus("Reading/Updating Configuration 1")
            ' Each ParseConfig call renders a template from the settings folder into the live
            ' config file of its server, overwriting the target.
            ParseConfig(Path.Combine(_pathConf, "httpd.conf"), Path.Combine(_pathApache, "conf\httpd.conf"))

            ChangeStatus("Reading/Updating Configuration 2")
            ParseConfig(Path.Combine(_pathConf, "my.ini"), Path.Combine(_pathMySQL, "my.ini"))

            ChangeStatus("Reading/Updating Configuration 3")
            ParseConfig(Path.Combine(_pathConf, "php.ini"), Path.Combine(_pathPHP, "php.ini"))
            UpdateSettings(Path.Combine(_pathWebRoot, "conf.ini"))

            picOutputTimeApache.Image = My.Resources.close
            picOutputTimeMySQL.Image = My.Resources.close

            picOutputTimeApache.Visible = False
            picOutputTimeMySQL.Visible = False

            lblApacheServiceStatus.Text = "Stopped"
            lblMySQLServiceStatus.Text = "Stopped"

            ' Starts from the Stopped look and hidden panels. The loop below then reveals only
            ' enabled services and marks running ones.
            UpdateFullStatus(False)
            HideControls()

            Dim output As StringBuilder = New StringBuilder()
            ' Any enabled service that is not running, or whose status cannot be read, adds a line
            ' to output. Only an empty output lets the form open as Running. Notification has no
            ' panel or icon, but it still counts.
            For svcType As ServiceType = ServiceType.Apache To ServiceType.Notification
                If _services(svcType, ServiceCategory.Enabled) Then
                    Select Case svcType
                        Case ServiceType.Apache
                            pnlApacheService.Visible = True
                        Case ServiceType.MySQL
                            pnlMySqlService.Visible = True
                    End Select

                    Dim svc As ServiceController = Nothing

                    Try
                        svc = New ServiceController(_services(svcType, ServiceCategory.ServiceName))

                        If svc IsNot Nothing Then
                            ' ServiceController does not check the name when constructed. Reading
                            ' Status is where a missing service throws, and the Catch below
                            ' records that throw as a non-running service.
                            Dim status As String = svc.Status.ToString()
                            If (status.ToUpperInvariant() = "RUNNING") Then
                                Select Case svcType
                                    Case ServiceType.Apache
                                        picOutputTimeApache.Image = My.Resources.tick
                                        picOutputTimeApache.Visible = True
                                        lblApacheServiceStatus.Text = "Running"
                                    Case ServiceType.MySQL
                                        picOutputTimeMySQL.Image = My.Resources.tick
                                        picOutputTimeMySQL.Visible = True
                                        lblMySQLServiceStatus.Text = "Running"
                                End Select
                            Else
                                output.Append(status).Append(vbCrLf)
                            End If

                        End If

                        ' Lets the form repaint between the blocking service queries.
                        Application.DoEvents()
                    Catch ex As Exception
                        output.Append(ex.Message).Append(vbCrLf)
                    Finally
                        If svc IsNot Nothing Then
                            svc.Dispose()
                        End If
                    End Try
                End If
            Next

            If (output.Length() = 0) Then
                Tag = "Running"
                ChangeStatus("OutputTime Server is running on")
                UpdateFullStatus(True)
                ShowLinkStatus(_urlBase)
            Else
                ChangeStatus("")
            End If

            EnableServiceButton()
            ' Element 0 is the executable itself, so a first argument of start or stop (in any
            ' case) triggers the matching action right after loading.
            Dim sCommandLine() As String = System.Environment.GetCommandLineArgs()

            If sCommandLine.Length > 1 Then
                Dim argument As String = sCommandLine(1).ToUpper()

                Select Case argument
                    Case "START"
                        btnStartService_Click(Nothing, Nothing)
                    Case "STOP"
                        btnStopService_Click(Nothing, Nothing)
                End Select
            End If
        Catch ex As Exception
            DebugLog.Write(ex)
        End Try
    End Sub

    Private Sub HideControls()
        pnlApacheService.Visible = False
        pnlMySqlService.Visible = False
    End Sub

    Private Sub UpdateFullStatus(active As Boolean)
        If active Then
            lblFullStatus.BackColor = ColorTranslator.FromHtml("#41AD49")
            lblFullStatus.Text = "Active"
        Else
            lblFullStatus.BackColor = ColorTranslator.FromHtml("#E44061")
            lblFullStatus.Text = "Stopped"
        End If
    End Sub

    Private Sub StartService()
        ' Declared outside the loop so the Catch block can uninstall whichever service was being
        ' handled when the exception occurred.
        Dim svcType As ServiceType

        Dim output As StringBuilder = New StringBuilder()

        Cursor = System.Windows.Forms.Cursors.WaitCursor
        btnStartService.Enabled = False
        picStart.Enabled = False

        Try
            ChangeStatus("Installing OutputTime Services, Please Wait")
            HideLinkStatus()

            For svcType = ServiceType.Apache To ServiceType.Notification
                If _services(svcType, ServiceCategory.Enabled) Then
                    ' srvany is the service exe for Notification. The batch it launches is written
                    ' first and registered as the Application parameter, before InstallService
                    ' below.
                    If svcType = ServiceType.Notification Then
                        Dim serverFilePath As String = Path.Combine(_pathWebRoot, "application\third_party\webhook\server_socket.php")
                        ' Produces three quoted paths: the PHP exe, the socket server script, then
                        ' the PHP exe again as the script's first argument. An example line is
                        ' "C:\ot\php\outputtime_php.exe" "C:\ot\www\...\server_socket.php"
                        ' "C:\ot\php\outputtime_php.exe".
                        Dim batchContent As String = Chr(34) + _phpExe + Chr(34) & " " & Chr(34) + serverFilePath + Chr(34) & " " & Chr(34) + _phpExe + Chr(34)
                        Dim batchFilePath As String = Path.Combine(_pathWebRoot, "application\third_party\webhook\ot-notification.bat")
                        WriteFile(batchFilePath, batchContent)
                        batchFilePath = Chr(34) + batchFilePath + Chr(34)

                        'Set the Argument for Notification Service
                        RegistryHelper.SetValue("SYSTEM\CurrentControlSet\Services\OutputTimeNotification\Parameters",
                                            "Application",
                                            batchFilePath)
                    End If

                    ' Path.Combine returns the second path unchanged when it is rooted. An ExePath
                    ' built from an absolute RootPath such as C:\ot is used as is; a relative
                    ' RootPath is resolved against the executable's folder.
                    Dim exeFile As String = Path.Combine(Path.GetDirectoryName(Application.ExecutablePath), _services(svcType, ServiceCategory.ExePath))

                    If (Not File.Exists(exeFile)) Then
                        Dim msg As String = String.Format("{0} file not exists!", _services(svcType, ServiceCategory.ExePath))
                        ChangeStatus(msg)
                        DebugLog.Write(msg)
                        output.Append(msg).Append(vbCrLf)
                        ' A missing executable stops the loop, so services later in enum order are
                        ' not installed on this run.
                        Exit For
                    End If

                    ' The command line is the quoted exe plus the Arguments cell, e.g.
                    ' "C:\ot\apache2\bin\outputtime_httpd.exe" -k runservice. Notification's empty
                    ' Arguments leaves just the quoted srvany path.
                    If Service.InstallService(_services(svcType, ServiceCategory.ServiceName),
                                     _services(svcType, ServiceCategory.DisplayName),
                                     _services(svcType, ServiceCategory.Description),
                                     Chr(34) + exeFile + Chr(34) + _services(svcType, ServiceCategory.Arguments),
                                     _services(svcType, ServiceCategory.FailureBatchFile)) Then
                        Select Case svcType
                            Case ServiceType.Apache
                                ' Adds Apache's bin and the PHP folder to the machine PATH once
                                ' Apache is installed. AddToEnvPath skips entries that are already
                                ' present.
                                AddToEnvPath(Path.Combine(_pathApache, "bin\"))
                                AddToEnvPath(_pathPHP + "\")
                                picOutputTimeApache.Image = My.Resources.tick
                                picOutputTimeApache.Visible = True
                                lblApacheServiceStatus.Text = "Running"
                                UpdateFullStatus(True)
                            Case ServiceType.MySQL
                                AddToEnvPath(Path.Combine(_pathMySQL, "bin\"))
                                ' A backup is taken each time MySQL is installed, as well as on
                                ' stop.
                                BackupDB()
                                picOutputTimeMySQL.Image = My.Resources.tick
                                picOutputTimeMySQL.Visible = True
                                lblMySQLServiceStatus.Text = "Running"
                        End Select

                        ChangeStatus(_services(svcType, ServiceCategory.SuccessMessage))
                        ' Tag is overwritten per service, so after the loop it reflects the last
                        ' service handled, not all of them.
                        Tag = "Running"
                        Application.DoEvents()
                    Else
                        Select Case svcType
                            Case ServiceType.Apache
                                picOutputTimeApache.Image = My.Resources.close
                                picOutputTimeApache.Visible = True
                                lblApacheServiceStatus.Text = "Stopped"
                                UpdateFullStatus(False)
                            Case ServiceType.MySQL
                                picOutputTimeMySQL.Image = My.Resources.close
                                picOutputTimeMySQL.Visible = True
                                lblMySQLServiceStatus.Text = "Stopped"
                        End Select
                        output.Append(_services(svcType, ServiceCategory.ServiceName)).Append(vbCrLf)
                        Tag = "Stopped"
                        Application.DoEvents()
                    End If
                End If
            Next

        Catch ex As Exception
            Tag = "Stopped"
            ' Removes only the service that svcType held when the exception was raised. Services
            ' installed earlier in the loop stay installed.
            Service.UninstallService(_services(svcType, ServiceCategory.ServiceName))
            ChangeStatus(ex.Message)
            output.Append(ex.Message).Append(vbCrLf)
            DebugLog.Write("btnStartService_Click", ex)
        End Try

        ' Each service that is missing, fails to install or throws adds a line to output; only an
        ' empty output reports the server running.
        If output.Length = 0 Then
            ' Unlike Main_Load, this path leaves lblFullStatus as the per-service branches set it,
            ' rather than calling UpdateFullStatus(True).
            ChangeStatus("OutputTime Server is running on ")
            ShowLinkStatus(_urlBase)
        End If
        EnableServiceButton()
        Cursor = System.Windows.Forms.Cursors.Default
    End Sub

    Private Sub StopService()
        Cursor = System.Windows.Forms.Cursors.WaitCursor
        btnStopService.Enabled = False
        picStop.Enabled = False
        HideLinkStatus()
        For svcType As ServiceType = ServiceType.Apache To ServiceType.Notification
            ' Stopping works by uninstalling: each enabled service is removed, not just stopped.
            ' StartService reinstalls it next time.
            If _services(svcType, ServiceCategory.Enabled) Then
                ChangeStatus(_services(svcType, ServiceCategory.ServiceStopMessage))
                Application.DoEvents()

                Dim pbx As PictureBox = Nothing
                Select Case svcType
                    Case ServiceType.Apache
                        pbx = picOutputTimeApache
                        lblApacheServiceStatus.Text = "Stopped"
                    Case ServiceType.MySQL
                        pbx = picOutputTimeMySQL
                        lblMySQLServiceStatus.Text = "Stopped"
                        ' The backup runs first, while MySQL is still up, because mysqldump needs
                        ' a live server. Only after it finishes does the shutdown batch run.
                        BackupDB()
                        ShutdownMYSQL()
                    Case ServiceType.Notification
                        ' Ends every process with this name, not only one started by the
                        ' notification service.
                        CloseExe(_phpProcess)
                End Select

                ' Runs for every enabled service whatever happened above. Errors here are not
                ' caught locally.
                Service.UninstallService(_services(svcType, ServiceCategory.ServiceName))

                If (pbx IsNot Nothing) Then
                    pbx.Image = My.Resources.close
                End If

                Application.DoEvents()
            End If
        Next

        UpdateFullStatus(False)
        picOutputTimeApache.Visible = False
        picOutputTimeMySQL.Visible = False
        Cursor = System.Windows.Forms.Cursors.Default
        ChangeStatus("")
        Tag = "Stopped"

        EnableServiceButton()

    End Sub

    Private Sub btnStartService_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnStartService.Click
        StartService()
    End Sub

    Private Sub btnStopService_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnStopService.Click
        StopService()
    End Sub

    Private Sub picStart_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles picStart.Click
        StartService()
    End Sub

    Private Sub picStop_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles picStop.Click
        StopService()
    End Sub

    Private Sub lnkStatus_LinkClicked(ByVal sender As System.Object, ByVal e As System.Windows.Forms.LinkLabelLinkClickedEventArgs) Handles lnkStatus.LinkClicked

        ' Hands the link text to the shell, which opens the server URL shown by ShowLinkStatus.
        System.Diagnostics.Process.Start(lnkStatus.Text)

    End Sub

    Private Sub ChangeStatus(ByVal status As String)
        lblStatus.Text = status
        ' Every status change pumps the message loop, so labels repaint during the long
        ' synchronous start and stop sequences.
        Application.DoEvents()
    End Sub

    Private Sub EnableServiceButton()
        ' Tag is the only state read here. The buttons are always opposite each other, and the
        ' picture controls follow the same rule with matching images and cursors.
        btnStartService.Enabled = Not Tag.Equals("Running")
        btnStopService.Enabled = Not btnStartService.Enabled

        ' Both pictures are first enabled with a hand cursor. The branch below then disables
        ' whichever one does not apply.
        picStart.Enabled = True
        picStop.Enabled = True

        picStart.Cursor = Cursors.Hand
        picStop.Cursor = Cursors.Hand

        If Tag.Equals("Running") Then
            picStart.Image = My.Resources.start_disable
            picStop.Image = My.Resources.stop_active
            picStart.Enabled = False
            picStart.Cursor = Cursors.Default
        Else
            picStart.Image = My.Resources.start_active
            picStop.Image = My.Resources.stop_disable
            picStop.Enabled = False
            picStop.Cursor = Cursors.Default
        End If

        ' When stop is unavailable the server is treated as stopped, so the URL link is hidden.
        If Not btnStopService.Enabled Then
            HideLinkStatus()
        End If
    End Sub

    Private Sub ShowLinkStatus(ByVal url As String)
        If Not lnkStatus.Visible Then
            lnkStatus.Visible = True
        End If

        lnkStatus.Text = url
        Application.DoEvents()
    End Sub

    Private Sub HideLinkStatus()
        If (lnkStatus.Visible) Then
            lnkStatus.Visible = False
        End If
    End Sub
    ''' <summary>
    ''' Renders a template by plain text substitution. If the template cannot be read, ReadFile
    ''' returns Nothing and the target file is left untouched. For example, "Listen {httpd_port}"
    ''' with port 8123 becomes "Listen 8123".
    ''' </summary>
    Private Sub ParseConfig(ByVal inFile As String, ByVal outFile As String)
        Try
            Dim content As String = ReadFile(inFile)
            If content Is Nothing Then
                Exit Sub
            End If

            ' VB Replace compares case-sensitively by default, so placeholders must match exactly.
            ' A misspelled placeholder stays in the output as literal text.
            content = Replace(content, "{path}", _scriptDir)
            content = Replace(content, "{rootdir}", _pathWebRoot)
            content = Replace(content, "{httpd_port}", _webPort)
            content = Replace(content, "{sql_port}", _sqlPort)
            content = Replace(content, "{mysql_data}", _pathMySQLData)

            WriteFile(outFile, content)
        Catch ex As Exception
            DebugLog.Write(ex)
        End Try
    End Sub

    ''' <summary>
    ''' Appends a folder to the machine-wide PATH value in the registry, unless that exact entry is
    ''' already there.
    ''' </summary>
    Private Sub AddToEnvPath(ByVal path As String)
        Try
            Const keyPath As String = "SYSTEM\CurrentControlSet\Control\Session Manager\Environment"
            Const keyName As String = "PATH"

            Dim oldPath As String = RegistryHelper.GetValue(keyPath, keyName)
            ' just in case the path ends or begins with a ';'
            If Not String.Format(";{0};", oldPath).Contains(String.Format(";{0};", path)) Then
                Dim newPath As String = String.Format("{0};{1}", oldPath, path)

                RegistryHelper.SetValue(keyPath,
                                        keyName,
                                        newPath)
            End If
        Catch ex As Exception
            DebugLog.Write(ex)
        End Try
    End Sub

    Private Sub BackupDB()
        Try
            ChangeStatus("MySQL DB backup started.")
            ' _pathBackup already ends in a backslash (ReadSettings adds one), so plain
            ' concatenation is enough. The escaped hyphens make the timestamp literal, which gives
            ' each backup a unique name down to the millisecond.
            Dim backupPath As String = _pathBackup + "outputtime-backup-" + Now.ToString("yyyy\-MM\-dd\-HH\-mm\-ss\-fff") + ".sql"
            Dim process As New Process
            Dim processInfo As New ProcessStartInfo

            processInfo.WindowStyle = ProcessWindowStyle.Hidden
            processInfo.FileName = _pathMySQL + "\bin\mysqldump.exe"
            ' Username, password, result file and database name are each wrapped in double quotes
            ' so values with spaces survive as single arguments.
            processInfo.Arguments = "--port=" + _sqlPort + " --user=""" + _localDBUsername + """ --password=""" + _localDBPassword + """ --result-file=""" + backupPath + """ """ + _localDBName + """"
            process.StartInfo = processInfo
            process.Start()
            ' Blocks the UI thread until mysqldump exits, which is why StopService can shut MySQL
            ' down right after this returns.
            process.WaitForExit()
            ChangeStatus("MySQL backup saved at : " + backupPath)
            ChangeStatus("MySQL DB backup completed.")
        Catch ex As Exception
            DebugLog.Write(ex)
        End Try
    End Sub

    Private Sub CloseExe(fileName As String)
        Try
            ' GetProcessesByName expects a name with no extension, so "outputtime_php.exe" becomes
            ' "outputtime_php".
            Dim processes As Process() = Process.GetProcessesByName(Path.GetFileNameWithoutExtension(fileName))


            If processes Is Nothing Then
                Exit Sub
            End If

            ' An exception from one Kill jumps to the Catch, so any processes after it in the
            ' array are left running.
            For Each item In processes
                item.Kill()
            Next

        Catch ex As Exception
            DebugLog.Write(ex)
        End Try
    End Sub

    ''' <summary>
    ''' Returns Nothing instead of throwing on any read error, after logging it. Callers test for
    ''' Nothing.
    ''' </summary>
    Private Function ReadFile(filePath As String) As String
        Try
            Return File.ReadAllText(filePath)
        Catch ex As Exception
            DebugLog.Write(ex)
        End Try
        Return Nothing
    End Function

    ''' <summary>
    ''' Write errors are logged and swallowed, so callers cannot tell whether the file was written.
    ''' </summary>
    Private Sub WriteFile(filePath As String, content As String)
        Try
            File.WriteAllText(filePath, content)
        Catch ex As Exception
            DebugLog.Write(ex)
        End Try
    End Sub

    ''' <summary>
    ''' Writes two helper scripts into _scriptDir from the current settings, overwriting any earlier
    ''' copies. The first is a one-line mysqladmin shutdown, used by ShutdownMYSQL. The second is
    ''' the failure batch registered with the MySQL service.
    ''' </summary>
    Private Sub CreateBatchFile()
        Try
            'create shutdown mysql batch file
            Dim contents As String
            Dim fileLoc As String

            contents = String.Format("""{0}\bin\mysqladmin.exe"" --port={1} --user={2} --password={3} shutdown",
                                     _pathMySQL,
                                     _sqlPort,
                                     _localDBUsername,
                                     _localDBPassword)

            fileLoc = Path.Combine(_scriptDir, "mysqlshutdown.bat")
            WriteFile(fileLoc, contents)


            'create failure process mysql batch file
            Dim checkCommand As String

            ' The failure script deletes the two InnoDB redo log files in the data folder,
            ' restarts the service by its configured name, and then runs mysqlcheck on the
            ' database.
            contents = "DEL /F """ & Path.Combine(_pathMySQLData, "ib_logfile0") & """" & vbCrLf
            contents = contents & "DEL /F """ & Path.Combine(_pathMySQLData, "ib_logfile1") & """" & vbCrLf
            contents = contents & "net start " & _services(ServiceType.MySQL, ServiceCategory.ServiceName) & vbCrLf

            ' mysqlcheck output is redirected to mysqlfail.log in _scriptDir, quoted so a path
            ' with spaces still works.
            checkCommand = String.Format("""{0}\bin\mysqlcheck.exe"" --port={1} --user={2} --password={3} --database {4} > {5}",
                                         _pathMySQL,
                                         _sqlPort,
                                         _localDBUsername,
                                         _localDBPassword,
                                         _localDBName,
                                         Chr(34) + Path.Combine(_scriptDir, "mysqlfail.log") + Chr(34))


            contents = contents & checkCommand
            fileLoc = Path.Combine(_scriptDir, "mysqlfail.bat")
            WriteFile(fileLoc, contents)

        Catch ex As Exception
            DebugLog.Write(ex)
        End Try
    End Sub

    Private Sub ShutdownMYSQL()
        Try
            Dim batchFile As String = Path.Combine(_scriptDir, "mysqlshutdown.bat")

            ' Recreates the scripts if mysqlshutdown.bat has been deleted, using the settings
            ' already held in the fields.
            If Not File.Exists(batchFile) Then
                CreateBatchFile()
            End If

            Dim shutdownMysql As New Process
            Dim shutdownMysqlInfo As New ProcessStartInfo

            shutdownMysqlInfo.WindowStyle = ProcessWindowStyle.Hidden
            shutdownMysqlInfo.FileName = batchFile
            shutdownMysql.StartInfo = shutdownMysqlInfo
            ' Starts the batch and returns without waiting for it to finish.
            shutdownMysql.Start()

        Catch ex As Exception
            DebugLog.Write(ex)
        End Try
    End Sub

    ''' <summary>
    ''' Loads every setting from Settings.ini, passing a fallback value with each read, such as 8123
    ''' for WebPort and 4406 for SQLPort. An exception part-way through leaves the later fields
    ''' unset.
    ''' </summary>
    Private Sub ReadSettings()
        Try
            Dim iFile As IniFile = New IniFile("Settings.ini")
            _webPort = iFile.Read("WebPort", "SETTINGS", "8123")
            _sqlPort = iFile.Read("SQLPort", "SETTINGS", "4406")
            _notifyAddress = iFile.Read("address", "NOTIFICATION", "localhost")
            _notifyPort = iFile.Read("port", "NOTIFICATION", "8124")
            _address = "localhost"
            _localDBUsername = iFile.Read("LocalDBUsername", "DBCONFIG", "root")
            _localDBPassword = iFile.Read("LocalDBPassword", "DBCONFIG", "")
            _localDBName = iFile.Read("LocalDBName", "DBCONFIG", "outputtime")

            _pathApache = Path.Combine(_scriptDir, iFile.Read("Apache", "PATHCONFIG", "apache2"))
            _pathMySQL = Path.Combine(_scriptDir, iFile.Read("MySQL", "PATHCONFIG", "mysql"))
            _pathPHP = Path.Combine(_scriptDir, iFile.Read("PHP", "PATHCONFIG", "php"))
            ' Log, def_conf, Resource and Backup get a trailing backslash so later code can append
            ' file names directly. For example, a RootPath of C:\ot with Backup "backup" gives
            ' C:\ot\backup\.
            _pathLog = Path.Combine(_scriptDir, iFile.Read("Log", "PATHCONFIG", "log") & "\")
            _pathConf = Path.Combine(_scriptDir, iFile.Read("def_conf", "PATHCONFIG", "settings") & "\")
            _pathMySQLData = Path.Combine(_scriptDir, iFile.Read("MySQL_data", "PATHCONFIG", "mysql_data"))
            _pathWebRoot = Path.Combine(_scriptDir, iFile.Read("WebRoot", "PATHCONFIG", "www"))
            _pathResource = Path.Combine(_scriptDir, iFile.Read("Resource", "PATHCONFIG", "res") & "\")
            _pathBackup = Path.Combine(_scriptDir, iFile.Read("Backup", "PATHCONFIG", "backup") & "\")
            _srvany = Path.Combine(_scriptDir, iFile.Read("srvany", "PATHCONFIG", "srvany.exe"))


            ' Only the exact string "1" enables a service; any other value, such as "true" or
            ' "yes", disables it.
            _isApacheEnabled = iFile.Read("apache", "SERVICES", "1").Equals("1")
            _isMySqlEnabled = iFile.Read("mysql", "SERVICES", "1").Equals("1")
            _isNotificationEnabled = iFile.Read("notification", "SERVICES", "1").Equals("1")

        Catch ex As Exception
            DebugLog.Write(ex)
        End Try
    End Sub

    ''' <summary>
    ''' Pushes the database and notification settings into conf.ini in the web root, where the PHP
    ''' side reads them. It runs on every load, so those keys always match Settings.ini.
    ''' </summary>
    Private Sub UpdateSettings(ByVal iniPath As String)
        Try
            Dim iniFile As IniFile = New IniFile(iniPath)
            ' The hostname combines address and port, e.g. localhost:4406 with the defaults.
            iniFile.Write("hostname", _address + ":" + _sqlPort, "database")
            iniFile.Write("username", _localDBUsername, "database")
            iniFile.Write("password", _localDBPassword, "database")
            iniFile.Write("database", _localDBName, "database")
            iniFile.Write("port", _notifyPort, "notification")
            iniFile.Write("address", _notifyAddress, "notification")
            ' The log path is wrapped in double quotes before writing, so its trailing backslash
            ' and any spaces are kept in the value.
            iniFile.Write("log_path", """" + _pathLog + """", "notification")

        Catch ex As Exception
            DebugLog.Write(ex)
        End Try
    End Sub
End Class
