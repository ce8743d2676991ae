' Walks a folder tree and lists candidate junk in a ListView: folders whose names start with "~",
' empty folders, files matching name or extension patterns, shortcuts whose target is missing, and
' zero-byte files, or in a second mode every file outside a set of extensions. Each public Start
' method takes a root path and recurses through a private per-folder method and a child-folder
' method, and most per-subfolder failures are caught so the walk goes on. Rows go through AddRow
' on the list's thread and status through ShowStatus on the form, so the shared form and
' SetListViewName must be set before any scan. Fields such as EachItem and arrItem are shared
' across the recursion and rewritten on each iteration before they are read.
Imports System.IO
Imports clsShortcut


Module ScanDirAndFile
    Public Class MyClsScanDirAndFile
        ''' <summary>
        ''' Shared by every instance; ShowStatus calls Invoke on it, so it must be assigned before
        ''' any scan starts.
        ''' </summary>
        Public Shared ofrmJC As frmJunkCleaner
        ''' <summary>
        ''' Public so the form can tell an add is under way; it is true only around Items.Add and
        ''' EnsureVisible.
        ''' </summary>
        Public blnAdding As Boolean
        ''' <summary>
        ''' Rebuilt for each .lnk file that the shortcut check opens.
        ''' </summary>
        Private objShellShortcut As clsShortcut.ShellShortcut
        Private ListViewName As ListView
        Private ObjListViewItem As ListViewItem
        ''' <summary>
        ''' Three slots, but only 0 and 1 are written: the path, and a second column holding a
        ''' folder label, a size or "0". The array is reused for every row, so each row is built
        ''' right after both slots are set.
        ''' </summary>
        Private arrItem(2) As String
        ''' <summary>
        ''' Control variable of several For Each loops, including recursive ones; the recursive
        ''' calls overwrite it, so no loop reads it after its own recursive call.
        ''' </summary>
        Private EachItem As String
        Private ObjDirectoryInfo As DirectoryInfo
        Private ObjFileInfo As FileInfo
        Private strEachFileType As String
        Private blnDoubleScan As Boolean
        Private TypeFileNameWithoutExtension As String
        Private TypeFileExt As String
        Private eachFileNameWithoutExtension As String
        Private eachFileExt As String
        ''' <summary>
        ''' Wildcard patterns for GetDirectories; "~*" picks folders whose names begin with "~".
        ''' </summary>
        Private UselessDirTypes() As String = New String() {"~*"}
        ''' <summary>
        ''' Must be set before any Start method, because every row is added to this list.
        ''' </summary>
        Public WriteOnly Property SetListViewName() As ListView
            Set(ByVal value As ListView)
                ListViewName = value
            End Set
        End Property
        ''' <summary>
        ''' Runs on the list's own thread, and the scan thread waits for it. Under Mono the scan
        ''' thread must neither change nor scroll the list, nor pump messages (DoEvents): either
        ''' hangs the program once the list scrolls. blnAdding marks the add itself, not the scan
        ''' thread's wait for it, so Stop does not wait on a scan whose rows come one after another.
        ''' </summary>
        Private Sub AddRow(ByVal Item As ListViewItem)
            blnAdding = True
            ListViewName.Items.Add(Item)
            Item.EnsureVisible()
            blnAdding = False
        End Sub

        ''' <summary>
        ''' On the form's thread: under Mono a status write from the scan thread throws now and
        ''' then, and the Catch that takes it drops the rest of that folder and all below it.
        ''' </summary>
        Private Sub ShowStatus(ByVal strText As String)
            ' Invoke blocks the scan thread until the form thread has written the text, so status
            ' lines appear in scan order.
            ofrmJC.Invoke(New MethodInvoker(Sub() ofrmJC.StatusBar1.Text = strText))
        End Sub
        '(1)扫描无用目录
        Public Sub StartScanUnlessDir(ByVal strScanedDirName As String, ByVal strSkipFolder() As String)
            ' The root itself is never tested against the patterns; only folders beneath it are.
            ScanUnlessChildDir(strScanedDirName, strSkipFolder)
        End Sub

        ''' <summary>
        ''' Lists matching folders directly under strCurrentDir, then recurses into every subfolder.
        ''' The skip list only keeps a folder off the list, and the walk still descends into it. A
        ''' GetDirectories failure on the pattern pass sits outside any Try here, so it ends this
        ''' level and is caught by the caller's Try, or reaches the Start method's caller at the
        ''' root.
        ''' </summary>
        Private Sub ScanUnlessChildDir(ByVal strCurrentDir As String, ByVal strSkipFolder() As String)
            Dim DirName As String
            For Each DirName In UselessDirTypes
                For Each EachItem In Directory.GetDirectories(strCurrentDir, DirName)
                    Try
                        If Not isSkipFolder(EachItem, strSkipFolder) Then
                            arrItem(0) = EachItem
                            arrItem(1) = "Invalid folder"
                            ObjListViewItem = New ListViewItem(arrItem)
                            ' Invoke waits for AddRow to finish on the list's thread before the
                            ' next folder is handled.
                            ListViewName.Invoke(New Action(Of ListViewItem)(AddressOf AddRow), ObjListViewItem)
                        End If
                    Catch : End Try
                Next
            Next
            ' Every subfolder is walked, matching or not, so "~a\~b" yields two rows.
            For Each EachItem In Directory.GetDirectories(strCurrentDir)
                Try
                    ShowStatus("Analyzing invalid folder: " & EachItem)
                    ScanUnlessChildDir(EachItem, strSkipFolder)
                Catch : End Try
            Next
        End Sub

        '(2)扫描空目录
        Public Sub StartScanNullDir(ByVal strScanedDirName As String, ByVal strSkipFolder() As String)
            ScanNullChildDir(strScanedDirName, strSkipFolder)
        End Sub

        ''' <summary>
        ''' The skip list, three folder names compared case-insensitively, and hidden or system
        ''' folders all prune: such a folder is neither tested nor descended into. For example,
        ''' "C:\Program Files\Common Files" is passed over along with everything under it.
        ''' </summary>
        Private Sub ScanNullChildDir(ByVal strCurrentDir As String, ByVal strSkipFolder() As String)
            For Each EachItem In Directory.GetDirectories(strCurrentDir)
                Try
                    If Not isSkipFolder(EachItem, strSkipFolder) Then
                        If Not Path.GetFileName(EachItem).ToLower = "windows" _
                        And Not Path.GetFileName(EachItem).ToLower = "common files" _
                        And Not Path.GetFileName(EachItem).ToLower = "microsoft office" Then
                            If Not MyClsGetFileInfo.IsHiddenDir(EachItem) And Not MyClsGetFileInfo.IsSysDir(EachItem) Then
                                ShowStatus("Analyzing empty folder: " & EachItem)
                                ' Tested before recursing, so a folder that holds only empty
                                ' folders is not listed itself; only its children are.
                                ScanCurrentDir(EachItem)
                                ScanNullChildDir(EachItem, strSkipFolder)
                            End If
                        End If
                    End If
                Catch
                End Try
            Next
        End Sub

        Private Sub ScanCurrentDir(ByVal strCurrentDirName As String)
            ' GetFileSystemEntries counts both files and folders, so only a folder with neither
            ' qualifies.
            If Directory.GetFileSystemEntries(strCurrentDirName).Length = 0 Then
                If Not MyClsGetFileInfo.isSpecialFolderName(strCurrentDirName) Then
                    arrItem(0) = strCurrentDirName
                    arrItem(1) = "空目录"
                    ObjListViewItem = New ListViewItem(arrItem)
                    ListViewName.Invoke(New Action(Of ListViewItem)(AddressOf AddRow), ObjListViewItem)
                End If
            End If
        End Sub

        ''' <summary>
        ''' Reads blnSkipSysFiles and blnSkipReadOnly from outside this class. Returns False only
        ''' when a set flag matches the file's attribute: skipping system files drops system files,
        ''' skipping read-only files drops read-only ones, and with both set either attribute drops
        ''' the file. Example: skip-system on, skip-read-only off, a read-only non-system file gives
        ''' True.
        ''' </summary>
        Private Function AllowScan(ByVal FilePath As String) As Boolean
            AllowScan = True
            Dim blnSysFile, blnReadOnly As Boolean
            blnSysFile = MyClsGetFileInfo.IsSysFile(FilePath)
            blnReadOnly = MyClsGetFileInfo.IsReadOnlyFile(FilePath)
            If blnSkipSysFiles = True And blnSkipReadOnly = False Then
                If blnSysFile = False Then
                    AllowScan = True
                Else
                    AllowScan = False
                End If
            ElseIf blnSkipSysFiles = False And blnSkipReadOnly = True Then
                If blnReadOnly = False Then
                    AllowScan = True
                Else
                    AllowScan = False
                End If
            ElseIf blnSkipSysFiles = True And blnSkipReadOnly = True Then
                If blnSysFile = False And blnReadOnly = False Then
                    AllowScan = True
                Else
                    AllowScan = False
                End If
            ElseIf blnSkipSysFiles = False And blnSkipReadOnly = False Then
                AllowScan = True
            Else
                AllowScan = False
            End If
        End Function
        '(3)扫描无用或无效文件，Updated on 2008-9-1
        Public Sub StartScanFile(ByVal strScanedDirName As String, ByVal strFileFilter() As String, _
        ByVal strSkipFolder() As String, ByVal ScanInvalidShortcut As Boolean, ByVal Scan0Byte As Boolean)
            ' The root's own files come first, then the subtree; the root is not checked against
            ' the skip list or the system-folder test.
            ScanCurrentDirFile(strScanedDirName, strFileFilter, strSkipFolder, ScanInvalidShortcut, Scan0Byte)
            ScanChildDir(strScanedDirName, strFileFilter, strSkipFolder, ScanInvalidShortcut, Scan0Byte)
        End Sub

        Private Sub ScanCurrentDirFile(ByVal strCurrentDirName As String, ByVal strFileFilter() As String, _
        ByVal strSkipFolder() As String, ByVal ScanInvalidShortcut As Boolean, ByVal Scan0Byte As Boolean)
            Dim blnMeeted As Boolean = False
            For Each EachItem In Directory.GetFiles(strCurrentDirName, "*.*")
                ShowStatus("Analyzing " & EachItem)
                If AllowScan(EachItem) = True Then
                    ' Lowercased once, so every filter comparison below is case-insensitive on the
                    ' file's side.
                    eachFileNameWithoutExtension = Path.GetFileNameWithoutExtension(EachItem).ToLower
                    eachFileExt = Path.GetExtension(EachItem).ToLower
                    ' One Try covers all filters: an entry with no dot makes Split(...)(1) throw,
                    ' and the Catch drops the remaining filters for this file only, while the
                    ' shortcut and zero-byte checks still run.
                    Try
                        For Each strEachFileType In strFileFilter
                            ' Each entry is split at dots, so "*.tmp" gives "*" and "tmp". "*.*"
                            ' fits none of the three branches and never lists anything.
                            TypeFileNameWithoutExtension = strEachFileType.Split(".")(0)
                            TypeFileExt = strEachFileType.Split(".")(1)
                            If TypeFileNameWithoutExtension = "*" And TypeFileExt <> "*" Then
                                If TypeFileExt(0) <> "~" Then
                                    ' Example: "*.TMP" against "Report.tmp" compares ".tmp" with
                                    ' ".tmp" and matches.
                                    If "." & TypeFileExt.ToLower = eachFileExt Then blnMeeted = True
                                Else
                                    ' GetExtension keeps the dot; a file with no extension has "".
                                    If eachFileExt.StartsWith(".~") Then blnMeeted = True
                                End If
                            ElseIf TypeFileNameWithoutExtension <> "*" And TypeFileExt = "*" Then
                                ' A name pattern starting with "~" matches any file whose name
                                ' starts with "~"; any other name needs whole-name equality, with
                                ' any extension. A file whose name before the extension is empty
                                ' makes the index throw here.
                                If TypeFileNameWithoutExtension(0) = "~" Then
                                    If eachFileNameWithoutExtension(0) = "~" Then blnMeeted = True
                                Else
                                    If TypeFileNameWithoutExtension.ToLower = eachFileNameWithoutExtension.ToLower Then blnMeeted = True
                                End If
                            ElseIf TypeFileNameWithoutExtension <> "*" And TypeFileExt <> "*" Then
                                ' Both parts are literal, so the whole entry is compared with the
                                ' full file name, ignoring case.
                                If strEachFileType.ToLower = Path.GetFileName(EachItem).ToLower Then blnMeeted = True
                            End If

                            ' Each matching entry adds its own row, so a file matched by two
                            ' entries is listed twice.
                            If blnMeeted = True Then
                                ' These two names are never listed, even when a pattern matches.
                                If Not Path.GetFileName(EachItem).ToLower = "data.bak" And _
                                Not Path.GetFileName(EachItem).ToLower = "wpa.bak" Then
                                    arrItem(0) = EachItem
                                    arrItem(1) = MyClsGetFileInfo.GetFileSize(EachItem)
                                    ObjListViewItem = New ListViewItem(arrItem)
                                    ListViewName.Invoke(New Action(Of ListViewItem)(AddressOf AddRow), ObjListViewItem)
                                End If
                            End If
                            ' Cleared after every entry so that one match does not carry over to
                            ' the next entry.
                            blnMeeted = False
                        Next
                    Catch exp1 As Exception
                    End Try

                    'Updated on 2008-5-8
                    If ScanInvalidShortcut = True Then
                        Try
                            If eachFileExt = ".lnk" Then
                                objShellShortcut = New ShellShortcut(EachItem)
                                ' Targets whose file name starts with "_" are never reported. An
                                ' empty target path throws on the index, and the Catch leaves the
                                ' shortcut off the list.
                                If Not Path.GetFileNameWithoutExtension(objShellShortcut.Path)(0) = "_" Then
                                    If Not File.Exists(objShellShortcut.Path) Then
                                        ' A second try with the target's drive letter replaced by
                                        ' the shortcut's: a shortcut at "D:\x\a.lnk" pointing to
                                        ' "C:\app\b.exe" also checks "D:\app\b.exe", and it is
                                        ' listed only if both are missing.
                                        If Not File.Exists(EachItem(0) & objShellShortcut.Path.Remove(0, 1)) Then
                                            arrItem(0) = EachItem
                                            arrItem(1) = MyClsGetFileInfo.GetFileSize(EachItem)
                                            ObjListViewItem = New ListViewItem(arrItem)
                                            ListViewName.Invoke(New Action(Of ListViewItem)(AddressOf AddRow), ObjListViewItem)
                                        End If
                                    End If
                                End If
                            End If
                        Catch : End Try
                    End If
                    '--End Updated

                    If Scan0Byte = True Then
                        Try
                            ' Independent of the filter and shortcut checks, so a zero-byte file
                            ' that also matched a pattern appears in two rows.
                            If MyClsGetFileInfo.GetFileSize(EachItem) = 0 Then
                                arrItem(0) = EachItem
                                arrItem(1) = "0"
                                ObjListViewItem = New ListViewItem(arrItem)
                                ListViewName.Invoke(New Action(Of ListViewItem)(AddressOf AddRow), ObjListViewItem)
                            End If
                        Catch
                        End Try
                    End If
                End If
            Next
        End Sub

        Private Sub ScanChildDir(ByVal strCurrentDir As String, ByVal strFileFilter() As String, _
        ByVal strSkipFolder() As String, ByVal ScanInvalidShortcut As Boolean, ByVal Scan0Byte As Boolean)
            Dim SubDir As String
            For Each SubDir In Directory.GetDirectories(strCurrentDir)
                Try
                    ' Skipped folders and system folders are pruned along with their whole
                    ' subtree.
                    If Not isSkipFolder(SubDir, strSkipFolder) Then
                        If Not MyClsGetFileInfo.IsSysDir(SubDir) Then
                            '--Don't recurse inside the Windows folder - may break things.
                            ScanCurrentDirFile(SubDir, strFileFilter, strSkipFolder, ScanInvalidShortcut, Scan0Byte)
                            ScanChildDir(SubDir, strFileFilter, strSkipFolder, ScanInvalidShortcut, Scan0Byte)
                        End If
                    End If
                Catch
                End Try
            Next
        End Sub
        '(10)扫描定制特定格式的文件
        Public Sub StartScanFile(ByVal strScanedDirName As String, ByVal strFileFilter() As String)
            ' In this mode the filter lists extensions to leave out, and every other allowed file
            ' is listed.
            ShowStatus("Analyzing " & strScanedDirName)
            System.Windows.Forms.Application.DoEvents()
            ScanCurrentDirFile(strScanedDirName, strFileFilter)
            ScanChildDir(strScanedDirName, strFileFilter)
        End Sub

        Private Sub ScanCurrentDirFile(ByVal strCurrentDirName As String, ByVal strFileFilter() As String)
            For Each EachItem In Directory.GetFiles(strCurrentDirName)
                ' Reset for each file; it is set when the file's extension is in the filter.
                blnDoubleScan = False
                ShowStatus("Analyzing " & EachItem)
                System.Windows.Forms.Application.DoEvents()
                Try
                    If Not strFileFilter Is Nothing Then
                        For Each strEachFileType In strFileFilter
                            ' Only the part after the first dot is used, so "*.log" and "x.log"
                            ' both exclude ".log". The comparison is case-sensitive, so ".LOG" is
                            ' not excluded by "*.log". An entry with no dot throws, and the Catch
                            ' skips the file.
                            If Path.GetExtension(EachItem) = "." & strEachFileType.Split(".")(1) Then
                                blnDoubleScan = True
                                Exit For
                            End If
                        Next
                    End If
                    ' With a Nothing filter, every file that passes AllowScan is listed.
                    If blnDoubleScan = False And AllowScan(EachItem) = True Then
                        ' Here the row is added on the calling thread rather than through AddRow,
                        ' with blnAdding set around the add and DoEvents after it.
                        blnAdding = True
                        arrItem(0) = EachItem
                        arrItem(1) = MyClsGetFileInfo.GetFileSize(EachItem)
                        ObjListViewItem = New ListViewItem(arrItem)
                        ListViewName.Items.Add(ObjListViewItem)
                        ObjListViewItem.EnsureVisible()
                        blnAdding = False
                        System.Windows.Forms.Application.DoEvents()
                    End If
                Catch
                End Try
            Next
        End Sub

        Private Sub ScanChildDir(ByVal strCurrentDir As String, ByVal strFileFilter() As String)
            Dim SubDir As String
            ' No skip list and no system-folder test here, so every subfolder is walked.
            For Each SubDir In Directory.GetDirectories(strCurrentDir)
                Try
                    ScanCurrentDirFile(SubDir, strFileFilter)
                    ScanChildDir(SubDir, strFileFilter)
                Catch
                End Try
            Next
        End Sub

        ''' <summary>
        ''' Compares whole paths, ignoring case: "C:\Temp" matches "c:\temp" but not "C:\Temp\" or a
        ''' child of it. A Nothing skip list makes For Each throw, and the Catch turns that into
        ''' False, so nothing is skipped.
        ''' </summary>
        Private Function isSkipFolder(ByVal dirName As String, ByVal strSkipFolder() As String) As Boolean
            Try
                Dim Item As String
                For Each Item In strSkipFolder
                    If Item.ToLower = dirName.ToLower Then
                        Return True
                    End If
                Next
                Return False
            Catch
                Return False
            End Try
        End Function

    End Class
End Module
