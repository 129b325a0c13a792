Imports System.IO

''' <summary>
''' Appends timestamped entries to debug.log in the executable's folder.
''' </summary>
Module DebugLog
    Public Sub Write(message As String)
        File.AppendAllText(Path.Combine(Path.GetDirectoryName(Application.ExecutablePath), "debug.log"),
                           String.Format("{0:yyyy-MM-dd HH:mm:ss} {1}{2}", Now, message, vbCrLf))
    End Sub

    Public Sub Write(ex As Exception)
        Write(ex.ToString())
    End Sub

    Public Sub Write(source As String, ex As Exception)
        Write(source + ": " + ex.ToString())
    End Sub
End Module
