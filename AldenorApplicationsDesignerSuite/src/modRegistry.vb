' Stores and fetches string values in the Windows registry through Microsoft.Win32.Registry,
' reporting results as Win32-style codes where 0 means success. RegistryWrite creates the key path
' if it is missing before setting the value, and RegistryRead hands the value back through its
' ByRef strValue argument.
Option Strict Off
Option Explicit On ' default for programmers accustomed to VB

Module modRegistry

	Private Declare Function RegCreateKey Lib "advapi32.dll" Alias "RegCreateKeyA" (ByVal hKey As Integer, ByVal lpSubKey As String, ByRef phkResult As Integer) As Integer
	Private Declare Function RegOpenKey Lib "advapi32.dll" Alias "RegOpenKeyA" (ByVal hKey As Integer, ByVal lpSubKey As String, ByRef phkResult As Integer) As Integer
	Private Declare Function RegSetValueEx Lib "advapi32.dll" Alias "RegSetValueExA" (ByVal hKey As Integer, ByVal lpValueName As String, ByVal Reserved As Integer, ByVal dwType As Integer, ByVal lpData As String, ByVal cbData As Integer) As Integer
	Private Declare Function RegQueryValueEx Lib "advapi32.dll" Alias "RegQueryValueExA" (ByVal hKey As Integer, ByVal lpValueName As String, ByVal lpReserved As Integer, ByVal lpType As Integer, ByVal lpData As String, ByRef lpcbData As Integer) As Integer
	Public Const HKEY_CURRENT_USER As Integer = &H80000001
    Public Const HKEY_LOCAL_MACHINE As Integer = &H80000002

    Public Function RegistryWrite(ByRef lngHive As Integer, ByRef strKeyPath As String, ByRef strEntry As String, ByRef strValue As String) As Integer

        Dim r As Integer
        Dim lngKeyHandle As Integer
        Dim lngResult As Integer

        Const REG_SZ As Integer = 1
        Const ERROR_SUCCESS As Integer = 0

        ' Creates the key if it is missing, through the runtime's own registry.
        Try
            r = ERROR_SUCCESS
            ' Any hive code other than HKEY_CURRENT_USER selects the local-machine hive. IIf
            ' returns Object, so CreateSubKey is bound late, which Option Strict Off permits;
            ' Using closes the key after the write.
            Using objKey As Microsoft.Win32.RegistryKey = IIf(lngHive = HKEY_CURRENT_USER, Microsoft.Win32.Registry.CurrentUser, Microsoft.Win32.Registry.LocalMachine).CreateSubKey(strKeyPath)
                objKey.SetValue(strEntry, strValue, Microsoft.Win32.RegistryValueKind.String)
            End Using
        Catch ex As Exception
            ' Every exception, from permissions or anything else, is reported as this one code, so
            ' callers cannot tell causes apart.
            r = 5 ' ERROR_ACCESS_DENIED
        End Try
        RegistryWrite = r

    End Function

    Public Function RegistryRead(ByRef lngHive As Integer, ByRef strKeyPath As String, ByRef strEntry As String, ByRef strValue As String) As Integer

        Dim r As Integer
        Dim lngKeyHandle As Integer
        Dim lngSize As Integer
        Dim rtn As String

        Const ERROR_SUCCESS As Integer = 0

        ' Opens the key from the local-machine hive whatever lngHive holds; OpenSubKey yields
        ' Nothing for a missing key, which the check below covers.
        Using objKey As Microsoft.Win32.RegistryKey = Microsoft.Win32.Registry.LocalMachine.OpenSubKey(strKeyPath)
            r = 2 ' ERROR_FILE_NOT_FOUND
            If objKey IsNot Nothing AndAlso objKey.GetValue(strEntry) IsNot Nothing Then
                r = ERROR_SUCCESS
                rtn = CStr(objKey.GetValue(strEntry))
            End If
        End Using

        ' On a missing key or entry this returns 2 and leaves strValue as the caller passed it.
        If r <> ERROR_SUCCESS Then
            Return r
        End If

        strValue = rtn
        RegistryRead = r

    End Function

End Module
