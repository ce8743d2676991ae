Imports Microsoft.Win32

''' <summary>
''' The program's own settings, kept as values of HKCU\Software\[Company]\Advanced System Cleaner,
''' the key that MyClsRegister reads the registration from.
''' </summary>
Public Class MyClsRegConfig
    Public Shared ReadOnly KeyPath As String = "Software\" & ainfo.Company & "\Advanced System Cleaner"

    ''' <summary>
    ''' Returns "" when the key or the value does not exist.
    ''' </summary>
    Public Shared Function ReadRegConfig(ByVal strName As String) As String
        Dim RK As RegistryKey = Registry.CurrentUser.OpenSubKey(KeyPath)
        If RK Is Nothing Then Return ""
        ReadRegConfig = CStr(RK.GetValue(strName, ""))
        RK.Close()
    End Function

    Public Shared Sub WriteRegConfig(ByVal strName As String, ByVal strValue As String)
        Dim RK As RegistryKey = Registry.CurrentUser.CreateSubKey(KeyPath)
        RK.SetValue(strName, strValue)
        RK.Close()
    End Sub
End Class
