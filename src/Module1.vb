Option Strict On
Module Module1

    ''' <summary>
    ''' Sending WM_NCLBUTTONDOWN with HTCAPTION right after ReleaseCapture is the usual Win32 way to
    ''' let a window be dragged as if by its title bar.
    ''' </summary>
    Public Declare Function ReleaseCapture Lib "user32" () As Integer
    Public Declare Function SendMessage Lib "user32" Alias "SendMessageA" (ByVal hwnd As Integer, ByVal wMsg As Integer, ByVal wParam As Integer, ByRef lParam As Integer) As Integer
    Public Const WM_NCLBUTTONDOWN As Short = 161
    Public Const HTCAPTION As Short = 2

    Public ainfo As New MyclsAssemblyInfo
    Private Refl As System.Reflection.Assembly = System.Reflection.Assembly.GetExecutingAssembly
    Function GetImage(ByVal FileName As String) As Drawing.Bitmap
        ' The resource name is prefixed with the root namespace, so FileName must match the
        ' embedded file name exactly; an unknown name gives a null stream and the Bitmap
        ' constructor then fails.
        Return New Drawing.Bitmap(Refl.GetManifestResourceStream("AdvancedSystemCleaner." & FileName))
    End Function

    ''' <summary>
    ''' Set by MyClsRegister.Registered before any form is shown, and read by Main to choose the
    ''' startup form.
    ''' </summary>
    Public blnRegistered As Boolean
    Public subFormCloseNormal As Drawing.Image
    Public subFormCloseDown As Drawing.Image

End Module
