Imports System.IO
Imports Microsoft.Win32

''' <summary>
''' Clears the traces that the Privacy Protector lists, one method per entry, and keeps the
''' check of each entry. All registry paths are under HKCU; a key that does not exist is skipped.
''' </summary>
Public Class MyClsPrivacyProtector
    Private Declare Function SHEmptyRecycleBin Lib "shell32" Alias "SHEmptyRecycleBinA" (ByVal hwnd As Integer, ByVal pszRootPath As String, ByVal dwFlags As Integer) As Integer
    ' SHERB_NOCONFIRMATION (1) Or SHERB_NOPROGRESSUI (2) Or SHERB_NOSOUND (4): the user has
    ' already confirmed.
    Private Const intRecycleFlags As Integer = 7

    Private Const strExplorer As String = "Software\Microsoft\Windows\CurrentVersion\Explorer\"

    ''' <summary>
    ''' The stored check of an entry, kept in the program's settings under the entry text.
    ''' An entry never stored is unchecked.
    ''' </summary>
    Public Property Item(ByVal strEntry As String) As Boolean
        Get
            Return MyClsRegConfig.ReadRegConfig(strEntry) = CStr(True)
        End Get
        Set(ByVal value As Boolean)
            MyClsRegConfig.WriteRegConfig(strEntry, CStr(value))
        End Set
    End Property

    ''' <summary>
    ''' Deletes every value of the key and of all its subkeys; the keys themselves stay.
    ''' </summary>
    Private Sub ClearRegValues(ByVal strKeyPath As String)
        Dim RK As RegistryKey = Registry.CurrentUser.OpenSubKey(strKeyPath, True)
        If RK Is Nothing Then Exit Sub
        For Each strValueName As String In RK.GetValueNames
            RK.DeleteValue(strValueName, False)
        Next
        For Each strSubKeyName As String In RK.GetSubKeyNames
            ClearRegValues(strKeyPath & "\" & strSubKeyName)
        Next
        RK.Close()
    End Sub

    Private Sub DelRegValue(ByVal strKeyPath As String, ByVal strValueName As String)
        Dim RK As RegistryKey = Registry.CurrentUser.OpenSubKey(strKeyPath, True)
        If RK Is Nothing Then Exit Sub
        RK.DeleteValue(strValueName, False)
        RK.Close()
    End Sub

    ''' <summary>
    ''' Deletes the files in a special folder and its subfolders. Windows-only folders are "" on
    ''' other systems: then nothing is done, so that "" never means the working folder.
    ''' </summary>
    Private Sub DelFolderFiles(ByVal whichFolder As Environment.SpecialFolder)
        Dim strFolder As String = Environment.GetFolderPath(whichFolder)
        If strFolder = "" OrElse Not Directory.Exists(strFolder) Then Exit Sub
        Try
            For Each strFile As String In Directory.GetFiles(strFolder, "*", SearchOption.AllDirectories)
                Try
                    File.Delete(strFile)
                Catch  ' a file in use, such as index.dat, stays
                End Try
            Next
        Catch
        End Try
    End Sub

    Public Sub OpenSaveMRU()
        ClearRegValues(strExplorer & "ComDlg32\OpenSaveMRU")
    End Sub

    Public Sub delCommonDialogs()
        ClearRegValues(strExplorer & "ComDlg32\LastVisitedMRU")
    End Sub

    Public Sub RemoveLastKey()
        DelRegValue("Software\Microsoft\Windows\CurrentVersion\Applets\Regedit", "LastKey")
    End Sub

    Public Sub DelTrayNotify()
        ClearRegValues(strExplorer & "TrayNotify")
    End Sub

    Public Sub delExplorerRegistryStreams()
        ClearRegValues(strExplorer & "Streams")
    End Sub

    Public Sub ClearClipboard()
        Clipboard.Clear()
    End Sub

    Public Sub CleanRecyle()
        Try
            SHEmptyRecycleBin(0, Nothing, intRecycleFlags)
        Catch  ' no shell32: there is no Recycle Bin to empty
        End Try
    End Sub

    Public Sub RecentDoc()
        ClearRegValues(strExplorer & "RecentDocs")
        DelFolderFiles(Environment.SpecialFolder.Recent)
    End Sub

    Public Sub RunMRU()
        ClearRegValues(strExplorer & "RunMRU")
    End Sub

    Public Sub Search()
        ClearRegValues("Software\Microsoft\Search Assistant\ACMru")
        ClearRegValues(strExplorer & "Doc Find Spec MRU")
    End Sub

    Public Sub delSMOftenUseLNK()
        ClearRegValues(strExplorer & "UserAssist")
    End Sub

    Public Sub TypeURLs()
        ClearRegValues("Software\Microsoft\Internet Explorer\TypedURLs")
    End Sub

    Public Sub DelCookies()
        DelFolderFiles(Environment.SpecialFolder.Cookies)
    End Sub

    Public Sub IEHistroy()
        DelFolderFiles(Environment.SpecialFolder.History)
    End Sub

    Public Sub IECache()
        DelFolderFiles(Environment.SpecialFolder.InternetCache)
    End Sub

    Public Sub delFavHistory()
        ClearRegValues(strExplorer & "MenuOrder\Favorites")
    End Sub

    Public Sub MapNetworkDrive()
        ClearRegValues(strExplorer & "Map Network Drive MRU")
    End Sub

    Public Sub MediaPlayer()
        ClearRegValues("Software\Microsoft\MediaPlayer\Player\RecentFileList")
        ClearRegValues("Software\Microsoft\MediaPlayer\Player\RecentURLList")
    End Sub

    Public Sub WinRAR()
        ClearRegValues("Software\WinRAR\ArcHistory")
        ClearRegValues("Software\WinRAR\DialogEditHistory")
    End Sub

    Public Sub Paint()
        ClearRegValues("Software\Microsoft\Windows\CurrentVersion\Applets\Paint\Recent File List")
    End Sub

    Public Sub ClearGoogle()
        ClearRegValues("Software\Google\NavClient\1.1\History")
    End Sub

    ''' <summary>
    ''' Each Office version keeps each program's recent files in its own key.
    ''' </summary>
    Public Sub ClearOffice()
        Dim RK As RegistryKey = Registry.CurrentUser.OpenSubKey("Software\Microsoft\Office")
        If RK Is Nothing Then Exit Sub
        For Each strVersion As String In RK.GetSubKeyNames
            Dim RKVersion As RegistryKey = RK.OpenSubKey(strVersion)
            For Each strProgram As String In RKVersion.GetSubKeyNames
                For Each strList As String In New String() {"File MRU", "Place MRU", "Recent Files", "Recent File List"}
                    ClearRegValues("Software\Microsoft\Office\" & strVersion & "\" & strProgram & "\" & strList)
                Next
            Next
            RKVersion.Close()
        Next
        RK.Close()
    End Sub
End Class
