' Writes and reads values under a registry root the caller passes in, such as
' Registry.CurrentUser.
Imports Microsoft.Win32

Module I_REGISTRY

    Public Sub WriteRegKey(ByVal KeyType As RegistryKey, ByVal Path As String, ByVal SubKey As String, ByVal KeyName As String, ByVal KeyValue As [Object])
        ' Path is opened writable so CreateSubKey can add or open SubKey beneath it; the value is
        ' stored under the fixed name dec.
        Using k1 As RegistryKey = KeyType.OpenSubKey(Path, True)
            Using k2 As RegistryKey = k1.CreateSubKey(SubKey)
                k2.SetValue("dec", KeyValue)
            End Using
        End Using
    End Sub

    Public Function ReadRegKey(ByVal KeyType As RegistryKey, ByVal Path As String, ByVal key As String) As String
        Dim _key As RegistryKey = KeyType
        _key = _key.OpenSubKey(Path)
        ' OpenSubKey gives Nothing when Path does not exist, and the function then returns
        ' Nothing.
        If Not (_key Is Nothing) Then
            Dim value As String = CStr(_key.GetValue(key))
            Return value
        End If
        Return Nothing
    End Function

End Module
