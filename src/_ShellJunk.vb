' TEMPORARY compile shell for the Junk Cleaner issue; to be replaced and deleted.
Module clsShortcut
    Public Class ShellShortcut
        Public Sub New(ByVal p As String)
        End Sub
        Public ReadOnly Property Path() As String
            Get
                Return ""
            End Get
        End Property
    End Class
End Module
Module ShellJunk
    Public blnSkipSysFiles As Boolean
    Public blnSkipReadOnly As Boolean
    Public ObjMyClsAccessINI As New ShellIni
    Class ShellIni
        Function INIRead(ByVal a As String, ByVal b As String, ByVal c As String) As String
            Return "False"
        End Function
    End Class
    Function GetADriveType(ByVal d As String) As String
        Return ""
    End Function
    Function GetDiskTotalSpacMB(ByVal d As String) As String
        Return ""
    End Function
    Function GetDiskFreeSpacMB(ByVal d As String) As String
        Return ""
    End Function
    Sub sortListView(ByVal l As ListView, ByVal e As ColumnClickEventArgs)
    End Sub
End Module
Class MyClsGetFileInfo
    Shared Function IsHiddenDir(ByVal p As String) As Boolean
    End Function
    Shared Function IsSysDir(ByVal p As String) As Boolean
    End Function
    Shared Function isSpecialFolderName(ByVal p As String) As Boolean
    End Function
    Shared Function IsSysFile(ByVal p As String) As Boolean
    End Function
    Shared Function IsReadOnlyFile(ByVal p As String) As Boolean
    End Function
    Shared Function GetFileSize(ByVal p As String) As Double
    End Function
End Class
Class MyClsIcon
    Enum IconSize
        SmallIcon
    End Enum
    Shared Function GetDefaultIcon(ByVal p As String, ByVal s As IconSize, ByVal x As String) As Image
        Return New Bitmap(16, 16)
    End Function
End Class
Class MyClsListViewSet
    Shared Sub UnOrChkAll(ByVal l As ListView, ByVal b As Boolean)
    End Sub
End Class
Class FileOperate
    Shared Function ShellDirectDelete(ByVal p As String) As Integer
    End Function
    Shared Function ShellDelToRecycled(ByVal p As String) As Integer
    End Function
    Shared Function ShellMove(ByVal p As String, ByVal d As String) As Integer
    End Function
End Class
Class frmJunkCleanerOptions
    Inherits Form
    Function GetDelTypeAndDir() As String
        Return "Delete"
    End Function
End Class
Partial Class frmJunkCleaner
    Sub StartScan()
    End Sub
End Class
