''' <summary>
''' Installs and removes Windows services through the service control manager's command-line
''' client sc, waiting for each call.
''' </summary>
Module Service
    ''' <summary>
    ''' Creates an auto-start service, sets its description and, where failureCommand is not
    ''' Nothing, its failure action, then starts it. Gives True when it was created and started.
    ''' </summary>
    Public Function InstallService(ByVal serviceName As String, ByVal displayName As String, ByVal description As String,
                                   ByVal binPath As String, ByVal failureCommand As String) As Boolean
        If Not RunSc("create", serviceName, "binPath=", binPath, "DisplayName=", displayName, "start=", "auto") Then
            Return False
        End If

        RunSc("description", serviceName, description)

        If failureCommand IsNot Nothing Then
            RunSc("failure", serviceName, "reset=", "0", "actions=", "run/60000", "command=", failureCommand)
        End If

        Return RunSc("start", serviceName)
    End Function

    ''' <summary>
    ''' Stops and deletes the service; failures are logged.
    ''' </summary>
    Public Sub UninstallService(ByVal serviceName As String)
        RunSc("stop", serviceName)
        RunSc("delete", serviceName)
    End Sub

    ''' <summary>
    ''' Runs sc with each argument quoted and waits for it. Gives False, and logs, when it cannot
    ''' run or exits non-zero.
    ''' </summary>
    Private Function RunSc(ByVal ParamArray args() As String) As Boolean
        Try
            Dim arguments As String = String.Join(" ", args.Select(Function(arg) """" + arg.Replace("""", "\""") + """"))
            Dim info As New ProcessStartInfo("sc", arguments)
            info.UseShellExecute = False
            info.CreateNoWindow = True

            Using sc As Process = Process.Start(info)
                sc.WaitForExit()
                If sc.ExitCode = 0 Then
                    Return True
                End If
                DebugLog.Write(String.Format("sc {0} exited with {1}", arguments, sc.ExitCode))
            End Using
        Catch ex As Exception
            DebugLog.Write("sc " + args(0), ex)
        End Try

        Return False
    End Function
End Module
