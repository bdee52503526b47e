''' <summary>
''' Stores and reads string values under HKEY_CURRENT_USER\SOFTWARE\ plus the given package name.
''' Writing creates that subkey if it does not exist yet. Reading returns an empty string when the
''' subkey or the value is absent, and otherwise converts whatever value is stored to text.
''' </summary>
Module Methods
    Public Sub RegistryWrite(SoftwarePackageName As String, valueName As String, value As String)
        Dim myRegKey As Microsoft.Win32.RegistryKey
        myRegKey = Microsoft.Win32.Registry.CurrentUser.CreateSubKey("SOFTWARE\" & SoftwarePackageName)
        myRegKey.SetValue(valueName, value)
        myRegKey.Close()
    End Sub

    Public Function RegistryRead(SoftwarePackageName As String, valueName As String) As String
        Dim result As String = ""
        Dim baseKey As Microsoft.Win32.RegistryKey
        baseKey = Microsoft.Win32.Registry.CurrentUser
        Dim myRegKey As Microsoft.Win32.RegistryKey
        myRegKey = baseKey.OpenSubKey("SOFTWARE\" & SoftwarePackageName)

        If myRegKey IsNot Nothing Then
            Dim value: value = myRegKey.GetValue(valueName)
            If value IsNot Nothing Then
                result = value.ToString
            End If
            myRegKey.Close()
        End If
        baseKey.Close()

        Return result
    End Function
End Module
