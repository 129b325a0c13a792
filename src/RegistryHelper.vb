Imports Microsoft.Win32

''' <summary>
''' Reads and writes string values under HKEY_LOCAL_MACHINE.
''' </summary>
Module RegistryHelper
    ''' <summary>
    ''' Gives the value, or Nothing where the key or value is missing.
    ''' </summary>
    Public Function GetValue(ByVal keyPath As String, ByVal name As String) As String
        Using key As RegistryKey = Registry.LocalMachine.OpenSubKey(keyPath)
            If key Is Nothing Then
                Return Nothing
            End If
            Return key.GetValue(name)
        End Using
    End Function

    ''' <summary>
    ''' Sets the value, creating the key where missing.
    ''' </summary>
    Public Sub SetValue(ByVal keyPath As String, ByVal name As String, ByVal value As String)
        Using key As RegistryKey = Registry.LocalMachine.CreateSubKey(keyPath)
            key.SetValue(name, value)
        End Using
    End Sub
End Module
