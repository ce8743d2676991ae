Imports System.IO
Imports Microsoft.Win32


Module RegistryCleaner
    ''' <summary>
    ''' Reads the registry places that the scans name and adds one row per invalid entry to the
    ''' ListView set through SetListViewName. Columns: MainKey, SubKey, ValueName, Value,
    ''' Description. An empty ValueName stands for the whole key, "(Default)" for the key's unnamed
    ''' value; DelListViewItem deletes accordingly.
    ''' </summary>
    Public Class MyClsRegistryCleaner
        ''' <summary>
        ''' Must be assigned before any scan, because the status bar writes below use it.
        ''' </summary>
        Public Shared ofrmRC As frmRegistryCleaner
        Public blnAdding As Boolean
        Private ListViewName As ListView
        Private ObjListViewItem As ListViewItem
        Private arrItem(4) As String
        Private Const strDefault As String = "(Default)"
        Private Const strCurrentVersion As String = "Software\Microsoft\Windows\CurrentVersion"
        Public WriteOnly Property SetListViewName() As ListView
            Set(ByVal value As ListView)
                ListViewName = value
            End Set
        End Property

        '(1)扫描无效的文件和路径
        ''' <summary>
        ''' Every string value under the hive's Software key, at any depth. The form passes
        ''' "HKEY_USER" for HKEY_USERS.
        ''' </summary>
        Public Sub StartScanErrorMessage(ByVal strMainKey As String)
            ScanPathValues(GetHive(strMainKey), "Software")
        End Sub

        Private Sub ScanPathValues(ByVal Hive As RegistryKey, ByVal strKey As String)
            Dim RK As RegistryKey
            Dim strName As String
            Dim arrSubKeys() As String = New String() {}
            ' A key that does not exist, or cannot be read, is skipped with all below it.
            Try
                RK = Hive.OpenSubKey(strKey)
                ShowStatus("Analyzing: " & RK.Name)
                For Each strName In RK.GetValueNames
                    ' Only string values are judged. GetValue has already expanded REG_EXPAND_SZ.
                    If TypeOf RK.GetValue(strName) Is String Then
                        If IsMissingPath(CStr(RK.GetValue(strName))) Then
                            AddItem(Hive, strKey, IIf(strName = "", strDefault, strName), CStr(RK.GetValue(strName)), "Invalid file or path")
                        End If
                    End If
                Next
                arrSubKeys = RK.GetSubKeyNames
                RK.Close()
            Catch : End Try
            For Each strName In arrSubKeys
                ScanPathValues(Hive, strKey & "\" & strName)
            Next
        End Sub

        '(2)扫描无效的卸载信息
        ''' <summary>
        ''' An entry with no UninstallString, or one that is not a rooted path such as
        ''' "MsiExec.exe /X{...}", is not judged.
        ''' </summary>
        Public Sub StartScanUselessUninstall()
            Dim strKey As String = strCurrentVersion & "\Uninstall"
            Dim strName, strValue As String
            For Each strName In GetNames(Registry.LocalMachine, strKey, True)
                strValue = ReadValue(Registry.LocalMachine, strKey & "\" & strName, "UninstallString")
                If IsMissingPath(strValue) Then
                    AddItem(Registry.LocalMachine, strKey & "\" & strName, "", strValue, "Invalid uninstall entry")
                End If
            Next
        End Sub

        '(3)扫描无效的类和文件类型关联
        ''' <summary>
        ''' A file extension (a key starting with a dot) is listed when the class its default value
        ''' names has no key; any other key when its shell\open\command names a missing program.
        ''' </summary>
        Public Sub StartScanErrClassAndFileRelation()
            Dim strName, strValue As String
            For Each strName In GetNames(Registry.ClassesRoot, "", True)
                If strName.StartsWith(".") Then
                    strValue = ReadValue(Registry.ClassesRoot, strName, "")
                    If strValue <> "" AndAlso Registry.ClassesRoot.OpenSubKey(strValue) Is Nothing Then
                        AddItem(Registry.ClassesRoot, strName, "", strValue, "Missing class")
                    End If
                Else
                    strValue = ReadValue(Registry.ClassesRoot, strName & "\shell\open\command", "")
                    If IsMissingPath(strValue) Then
                        AddItem(Registry.ClassesRoot, strName, "", strValue, "Invalid open command")
                    End If
                End If
            Next
        End Sub

        '(4)扫描无效的类型库
        ''' <summary>
        ''' TypeLib\{guid}\version\lcid\platform holds the library file. One version is listed
        ''' once, whichever of its files is gone.
        ''' </summary>
        Public Sub StartScanTypeLib()
            Dim strGuid, strVersion, strLcid, strPlatform, strKey, strFile, strMissing As String
            For Each strGuid In GetNames(Registry.ClassesRoot, "TypeLib", True)
                For Each strVersion In GetNames(Registry.ClassesRoot, "TypeLib\" & strGuid, True)
                    strKey = "TypeLib\" & strGuid & "\" & strVersion
                    strMissing = ""
                    For Each strLcid In GetNames(Registry.ClassesRoot, strKey, True)
                        For Each strPlatform In GetNames(Registry.ClassesRoot, strKey & "\" & strLcid, True)
                            strFile = ReadValue(Registry.ClassesRoot, strKey & "\" & strLcid & "\" & strPlatform, "")
                            ' "x.exe\2" names the second type library inside x.exe.
                            If strFile Like "*\#" Then strFile = strFile.Remove(strFile.LastIndexOf("\"))
                            If IsMissingPath(strFile) Then strMissing = strFile
                        Next
                    Next
                    If strMissing <> "" Then AddItem(Registry.ClassesRoot, strKey, "", strMissing, "Invalid TypeLib")
                Next
            Next
        End Sub

        '(5)扫描无效的CLSID
        Public Sub StartScanCLSID()
            Dim strGuid, strServer, strFile As String
            For Each strGuid In GetNames(Registry.ClassesRoot, "CLSID", True)
                For Each strServer In New String() {"InprocServer32", "LocalServer32"}
                    strFile = ReadValue(Registry.ClassesRoot, "CLSID\" & strGuid & "\" & strServer, "")
                    If IsMissingPath(strFile) Then
                        AddItem(Registry.ClassesRoot, "CLSID\" & strGuid, "", strFile, "Invalid CLSID")
                        Exit For
                    End If
                Next
            Next
        End Sub

        '(6)扫描无效的共享DLL
        ''' <summary>
        ''' Each value's name is the DLL's path; its data is a use count.
        ''' </summary>
        Public Sub StartScanUselessDll()
            Dim strKey As String = strCurrentVersion & "\SharedDLLs"
            Dim strName As String
            For Each strName In GetNames(Registry.LocalMachine, strKey, False)
                If IsMissingPath(strName) Then
                    AddItem(Registry.LocalMachine, strKey, strName, ReadValue(Registry.LocalMachine, strKey, strName), "Invalid shared DLL")
                End If
            Next
        End Sub

        '(7)扫描无效的帮助文件和字体
        ''' <summary>
        ''' A help value's name is the file name and its data the folder. A font value's data is a
        ''' file name in the Fonts folder or a full path.
        ''' </summary>
        Public Sub StartScanWinHelpErr()
            Dim strKey As String = "Software\Microsoft\Windows\Help"
            Dim strName, strFile As String
            For Each strName In GetNames(Registry.LocalMachine, strKey, False)
                Try
                    strFile = Path.Combine(ReadValue(Registry.LocalMachine, strKey, strName), strName)
                    If IsMissingPath(strFile) Then AddItem(Registry.LocalMachine, strKey, strName, strFile, "Invalid help file")
                Catch : End Try
            Next
            strKey = "Software\Microsoft\Windows NT\CurrentVersion\Fonts"
            For Each strName In GetNames(Registry.LocalMachine, strKey, False)
                Try
                    strFile = Path.Combine(Environment.GetFolderPath(Environment.SpecialFolder.Fonts), ReadValue(Registry.LocalMachine, strKey, strName))
                    If IsMissingPath(strFile) Then AddItem(Registry.LocalMachine, strKey, strName, strFile, "Invalid font file")
                Catch : End Try
            Next
        End Sub

        '(8)扫描无效的开始菜单信息
        ''' <summary>
        ''' Each key below MenuOrder\Start Menu stands for the folder of the same path below the
        ''' Start Menu folders that Explorer's Shell Folders keys name, the user's and the common
        ''' one. It is listed when the folder is in neither; without a rooted user Start Menu
        ''' folder nothing is judged.
        ''' </summary>
        Public Sub StartScanStartMeunErr()
            Dim strShellFolders As String = strCurrentVersion & "\Explorer\Shell Folders"
            ScanMenuOrder(strCurrentVersion & "\Explorer\MenuOrder\Start Menu", "", _
                ReadValue(Registry.CurrentUser, strShellFolders, "Start Menu"), _
                ReadValue(Registry.LocalMachine, strShellFolders, "Common Start Menu"))
        End Sub

        Private Sub ScanMenuOrder(ByVal strKey As String, ByVal strFolder As String, ByVal strUserMenu As String, ByVal strCommonMenu As String)
            Dim strName, strSubFolder As String
            For Each strName In GetNames(Registry.CurrentUser, strKey, True)
                Try
                    strSubFolder = Path.Combine(strFolder, strName)
                    If IsMissingPath(Path.Combine(strUserMenu, strSubFolder)) And _
                    (strCommonMenu = "" OrElse Not Directory.Exists(Path.Combine(strCommonMenu, strSubFolder))) Then
                        AddItem(Registry.CurrentUser, strKey & "\" & strName, "", strSubFolder, "Invalid start menu entry")
                    Else
                        ScanMenuOrder(strKey & "\" & strName, strSubFolder, strUserMenu, strCommonMenu)
                    End If
                Catch : End Try
            Next
        End Sub

        '(9)扫描不必要的窗口主题
        ''' <summary>
        ''' Appearance's Current value names the scheme in use.
        ''' </summary>
        Public Sub StartScanUselessWinColor()
            ScanSchemes("Control Panel\Appearance", "Current", "Unnecessary window theme")
        End Sub

        '(10)扫描不必要的鼠标外观
        ''' <summary>
        ''' The default value of Cursors names the scheme in use.
        ''' </summary>
        Public Sub StartScanUselessMouseShape()
            ScanSchemes("Control Panel\Cursors", "", "Unnecessary mouse appearance")
        End Sub

        ''' <summary>
        ''' Each named value under Schemes is a scheme; all but the one in use are listed.
        ''' </summary>
        Private Sub ScanSchemes(ByVal strKey As String, ByVal strCurrentName As String, ByVal strExplain As String)
            Dim strCurrent As String = ReadValue(Registry.CurrentUser, strKey, strCurrentName)
            Dim strName As String
            For Each strName In GetNames(Registry.CurrentUser, strKey & "\Schemes", False)
                If strName <> "" And strName.ToLower <> strCurrent.ToLower Then
                    AddItem(Registry.CurrentUser, strKey & "\Schemes", strName, ReadValue(Registry.CurrentUser, strKey & "\Schemes", strName), strExplain)
                End If
            Next
        End Sub

        '删除选中的注册表项
        ''' <summary>
        ''' Deletes each checked row's value, or its whole key when the row names no value, and
        ''' removes the row. An entry already gone counts as deleted; a row whose delete fails
        ''' stays in the list.
        ''' </summary>
        Public Sub DelListViewItem(ByVal ListViewName As ListView)
            Dim i As Integer
            Dim RK As RegistryKey
            For i = ListViewName.Items.Count - 1 To 0 Step -1
                If ListViewName.Items(i).Checked Then
                    Try
                        With ListViewName.Items(i)
                            If .SubItems(2).Text = "" Then
                                GetHive(.Text).DeleteSubKeyTree(.SubItems(1).Text, False)
                            Else
                                RK = GetHive(.Text).OpenSubKey(.SubItems(1).Text, True)
                                If Not RK Is Nothing Then
                                    RK.DeleteValue(IIf(.SubItems(2).Text = strDefault, "", .SubItems(2).Text), False)
                                    RK.Close()
                                End If
                            End If
                        End With
                        ListViewName.Items.RemoveAt(i)
                    Catch : End Try
                End If
            Next
        End Sub

        Private Sub AddItem(ByVal Hive As RegistryKey, ByVal strKey As String, ByVal strValueName As String, ByVal strValue As String, ByVal strExplain As String)
            Try
                arrItem(0) = Hive.Name
                arrItem(1) = strKey
                arrItem(2) = strValueName
                arrItem(3) = strValue
                arrItem(4) = strExplain
                ObjListViewItem = New ListViewItem(arrItem)
                ' The row is added and scrolled to on the form's own thread. Scrolling the list
                ' from the scan thread hangs Mono's X11 driver.
                ListViewName.Invoke(New MethodInvoker(AddressOf ShowItem))
            Catch : End Try
        End Sub

        ''' <summary>
        ''' blnAdding marks the add itself, not the scan thread's wait for it, so Stop does not
        ''' wait on a scan whose rows come one after another.
        ''' </summary>
        Private Sub ShowItem()
            blnAdding = True
            ListViewName.Items.Add(ObjListViewItem)
            ObjListViewItem.EnsureVisible()
            blnAdding = False
        End Sub

        Private Sub ShowStatus(ByVal strText As String)
            ofrmRC.Invoke(New MethodInvoker(Sub() ofrmRC.StatusBar1.Text = strText))
        End Sub

        Private Function GetHive(ByVal strMainKey As String) As RegistryKey
            Select Case strMainKey.ToUpper
                Case "HKEY_CURRENT_USER" : Return Registry.CurrentUser
                Case "HKEY_LOCAL_MACHINE" : Return Registry.LocalMachine
                Case "HKEY_CLASSES_ROOT" : Return Registry.ClassesRoot
                Case "HKEY_USER", "HKEY_USERS" : Return Registry.Users
            End Select
            Return Nothing
        End Function

        ''' <summary>
        ''' The names of a key's subkeys or values; none when the key does not exist.
        ''' </summary>
        Private Function GetNames(ByVal Hive As RegistryKey, ByVal strKey As String, ByVal blnSubKeys As Boolean) As String()
            Dim RK As RegistryKey
            GetNames = New String() {}
            Try
                RK = Hive.OpenSubKey(strKey)
                If RK Is Nothing Then Exit Function
                ShowStatus("Analyzing: " & RK.Name)
                If blnSubKeys Then GetNames = RK.GetSubKeyNames Else GetNames = RK.GetValueNames
                RK.Close()
            Catch : End Try
        End Function

        ''' <summary>
        ''' A value as text; "" when the key or value does not exist or is not text or a number.
        ''' </summary>
        Private Function ReadValue(ByVal Hive As RegistryKey, ByVal strKey As String, ByVal strName As String) As String
            Dim RK As RegistryKey
            ReadValue = ""
            Try
                RK = Hive.OpenSubKey(strKey)
                If RK Is Nothing Then Exit Function
                ReadValue = CStr(RK.GetValue(strName, ""))
                RK.Close()
            Catch : End Try
        End Function

        ''' <summary>
        ''' True when the value names a file or folder that does not exist. Environment variables
        ''' are expanded; a quoted path is taken without its quotes and what follows them. Unquoted,
        ''' the text is tried whole and then cut before each space or comma from the end, so
        ''' arguments and icon indexes such as ",0" drop off. A value that is not a rooted path is
        ''' not judged.
        ''' </summary>
        Private Function IsMissingPath(ByVal strValue As String) As Boolean
            Dim strPath As String = Environment.ExpandEnvironmentVariables(strValue).Trim
            Dim i As Integer
            If strPath.StartsWith("""") AndAlso strPath.IndexOf("""", 1) > 0 Then
                strPath = strPath.Substring(1, strPath.IndexOf("""", 1) - 1)
                i = 0
            Else
                i = strPath.Length
            End If
            If Not (strPath Like "[A-Za-z]:\*" Or strPath.StartsWith("\") Or strPath.StartsWith("/")) Then Return False
            If File.Exists(strPath) Or Directory.Exists(strPath) Then Return False
            Do While i > 0
                i = strPath.LastIndexOfAny(New Char() {" "c, ","c}, i - 1)
                If i > 0 AndAlso (File.Exists(strPath.Substring(0, i)) Or Directory.Exists(strPath.Substring(0, i))) Then Return False
            Loop
            Return True
        End Function

    End Class
End Module
