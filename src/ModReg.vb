Imports Microsoft.Win32

Module ModReg

    ''' <summary>
    ''' The values are the Win32 registry type codes, which RegistryValueKind shares.
    ''' </summary>
    Public Enum SaveStringType
        REG_SZ = 1
    End Enum

    ''' <summary>
    ''' Splits a path such as "My Computer\HKEY_CURRENT_USER\Software\Microsoft\Windows\CurrentVersion\Run\"
    ''' into its hive's root key and the key path below it, without the trailing backslash.
    ''' "HKEY_USER" is the hive label that the startup lists show for HKEY_USERS.
    ''' </summary>
    Public Sub GetRootKeyAndPath(ByVal strFullPath As String, ByRef hKey As RegistryKey, ByRef strPath As String)
        Dim parts() As String = Replace(strFullPath, "My Computer\", "", 1, 1).TrimEnd("\"c).Split(New Char() {"\"c}, 2)
        Select Case parts(0)
            Case "HKEY_CURRENT_USER"
                hKey = Registry.CurrentUser
            Case "HKEY_LOCAL_MACHINE"
                hKey = Registry.LocalMachine
            Case "HKEY_USERS", "HKEY_USER"
                hKey = Registry.Users
        End Select
        strPath = parts(1)
    End Sub

    ''' <summary>
    ''' Returns the value as text, or strDefault when the key or the value is missing.
    ''' </summary>
    Public Function GetSettingString(ByVal hKey As RegistryKey, ByVal strPath As String, ByVal strValue As String, Optional ByVal strDefault As String = "") As String
        Using RegKey As RegistryKey = hKey.OpenSubKey(strPath)
            If RegKey Is Nothing Then Return strDefault
            Return CStr(RegKey.GetValue(strValue, strDefault))
        End Using
    End Function

    ''' <summary>
    ''' Creates the key when it is missing and writes the value.
    ''' </summary>
    Public Sub SaveSettingString(ByVal hKey As RegistryKey, ByVal strPath As String, ByVal strValue As String, ByVal strData As String, ByVal lType As SaveStringType)
        Using RegKey As RegistryKey = hKey.CreateSubKey(strPath)
            RegKey.SetValue(strValue, strData, CType(lType, RegistryValueKind))
        End Using
    End Sub

End Module
