Imports Microsoft.Win32

''' <summary>
''' The program's own settings, kept as values of HKCU\Software\[Company]\Advanced System Cleaner,
''' the key that MyClsRegister reads the registration from. The key is left open: Mono's registry
''' marks every handle of a key deleted once one of them is closed, and MyClsRegister holds one.
''' </summary>
Public Class MyClsRegConfig
    Public Shared ReadOnly KeyPath As String = "Software\" & ainfo.Company & "\Advanced System Cleaner"

    ''' <summary>
    ''' Returns "" when the key or the value does not exist.
    ''' </summary>
    Public Shared Function ReadRegConfig(ByVal strName As String) As String
        Dim RK As RegistryKey = Registry.CurrentUser.OpenSubKey(KeyPath)
        If RK Is Nothing Then Return ""
        Return CStr(RK.GetValue(strName, ""))
    End Function

    Public Shared Sub WriteRegConfig(ByVal strName As String, ByVal strValue As String)
        Registry.CurrentUser.CreateSubKey(KeyPath).SetValue(strName, strValue)
    End Sub
End Class
