''' <summary>
''' Shared helpers that read, list, write and delete values under a fixed subkey of the current
''' user's registry hive. Each call opens the subkey with CreateSubKey, which creates it if absent,
''' performs one operation and closes both keys, so no key is held open between calls.
''' </summary>
Public Class RegistryData

    Const strKey As String = "Software\Meldevio_\PicJoiner"

    Public Shared Function GetValue(ByVal strName As String, Optional ByVal objDefault As Object = Nothing) As Object
        Dim objRegKeyCU As Microsoft.Win32.RegistryKey
        Dim objRegKey As Microsoft.Win32.RegistryKey
        Dim objRegKeyValue As Object

        objRegKeyCU = Microsoft.Win32.Registry.CurrentUser
        objRegKey = objRegKeyCU.CreateSubKey(strKey)
        ' Returns objDefault, or Nothing if it was omitted, when no value with this name exists.
        objRegKeyValue = objRegKey.GetValue(strName, objDefault)
        objRegKey.Close()
        objRegKeyCU.Close()

        Return objRegKeyValue
    End Function

    Public Shared Function GetValueNames() As String()
        Dim objRegKeyCU As Microsoft.Win32.RegistryKey
        Dim objRegKey As Microsoft.Win32.RegistryKey
        Dim strRegKeyValue As String()

        objRegKeyCU = Microsoft.Win32.Registry.CurrentUser
        objRegKey = objRegKeyCU.CreateSubKey(strKey)
        strRegKeyValue = objRegKey.GetValueNames()
        objRegKey.Close()
        objRegKeyCU.Close()

        Return strRegKeyValue
    End Function

    Public Shared Sub SetValue(ByVal strName As String, ByVal objValue As Object)
        Dim objRegKeyCU As Microsoft.Win32.RegistryKey
        Dim objRegKey As Microsoft.Win32.RegistryKey


        objRegKeyCU = Microsoft.Win32.Registry.CurrentUser
        objRegKey = objRegKeyCU.CreateSubKey(strKey)
        ' Only Integer values are written as numbers; anything else is converted to a string, so a
        ' Boolean is saved as text unless it is first passed through FromBool.
        If objValue.GetType Is GetType(Integer) Then
            objRegKey.SetValue(strName, CType(objValue, Integer))
        Else
            objRegKey.SetValue(strName, CType(objValue, String))
        End If
        objRegKey.Close()
        objRegKeyCU.Close()

    End Sub

    Public Shared Sub DeleteValue(ByVal strName As String)
        Dim objRegKeyCU As Microsoft.Win32.RegistryKey
        Dim objRegKey As Microsoft.Win32.RegistryKey


        objRegKeyCU = Microsoft.Win32.Registry.CurrentUser
        objRegKey = objRegKeyCU.CreateSubKey(strKey)
        ' Passing False means no exception is raised when the name does not exist.
        objRegKey.DeleteValue(strName, False)
        objRegKey.Close()
        objRegKeyCU.Close()

    End Sub

    ''' <summary>
    ''' Maps True to 1 and False to 0 so flags can be stored as integers through SetValue.
    ''' </summary>
    Public Shared Function FromBool(ByVal blnIn As Boolean) As Integer
        If blnIn Then
            Return 1
        Else
            Return 0
        End If
    End Function
End Class
