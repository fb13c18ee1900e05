''' <summary>
''' The program's settings under a key of the user's registry (Software\key). Mono keeps that
''' registry in files under the user's home, so the values survive between starts.
''' </summary>
Public Class registry
    Private Shared Function OpenKey(ByVal key As String) As Microsoft.Win32.RegistryKey
        Return Microsoft.Win32.Registry.CurrentUser.CreateSubKey("Software\" & key)
    End Function

    Public Shared Function CreateKey(ByVal key As String) As Integer
        OpenKey(key).Close()
        Return 0
    End Function

    Public Shared Function CreateValueString(ByVal key As String, ByVal name As String, ByVal value As String) As Integer
        SetValueString(key, name, value)
        Return 0
    End Function

    ''' <summary>A value that isn't there leaves value empty.</summary>
    Public Shared Sub GetStringValue(ByVal key As String, ByVal name As String, ByRef value As String)
        Using k As Microsoft.Win32.RegistryKey = OpenKey(key)
            value = CStr(k.GetValue(name, ""))
        End Using
    End Sub

    Public Shared Sub SetValueString(ByVal key As String, ByVal name As String, ByVal value As String)
        Using k As Microsoft.Win32.RegistryKey = OpenKey(key)
            k.SetValue(name, value)
        End Using
    End Sub
End Class
