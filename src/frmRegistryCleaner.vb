' Runs a registry scan on a worker thread, shows what it finds in a list view, and deletes the
' rows the user picks, with export and import of the whole registry through regedit as backup and
' restore. Start clears the list and launches StartScanReg, which calls one scanner method per
' checked entry and then hands control back to the form's thread to re-enable the controls. Stop
' and form closing abort that thread. ScanThread and the scanner object are the state shared
' between the form's thread and the scan thread. Delete offers a backup until one has succeeded,
' tracked by blnRegBackuped, and a successful backup records its folder, where Restore then opens
' its dialog.
Imports System.IO
Imports System.Threading
Imports System.ComponentModel


Public Class frmRegistryCleaner

    ''' <summary>
    ''' One scanner instance lives as long as the form: the scan thread calls its scan methods,
    ''' Delete passes it the list, and Stop reads its blnAdding flag.
    ''' </summary>
    Private ObjMyClsScanReg As New RegistryCleaner.MyClsRegistryCleaner
    ''' <summary>
    ''' Set to True only after a backup export has left a file; while it is False, Delete offers a
    ''' backup before deleting.
    ''' </summary>
    Public blnRegBackuped As Boolean

    Private Sub frmRegistryCleaner_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        ' Stores this form in a shared field of the scanner class, so a later instance of the form
        ' replaces it there.
        RegistryCleaner.MyClsRegistryCleaner.ofrmRC = Me
        Me.blnRegBackuped = False
        ' Only positions 0 through 7 are checked here, so the list must hold at least eight
        ' entries or SetItemChecked throws; any entry past the eighth keeps its designer state.
        With Me.clbSelectedItem
            .SetItemChecked(0, True)
            .SetItemChecked(1, True)
            .SetItemChecked(2, True)
            .SetItemChecked(3, True)
            .SetItemChecked(4, True)
            .SetItemChecked(5, True)
            .SetItemChecked(6, True)
            .SetItemChecked(7, True)
        End With
        ' Hands the scanner the same list view that ScanResuslt counts and that Delete passes to
        ' DelListViewItem.
        Me.ObjMyClsScanReg.SetListViewName = Me.livScanResult
    End Sub

    ''' <summary>
    ''' Replaced on each Start and Nothing until the first one; Stop tests for Nothing, while
    ''' Closing relies on its empty Catch.
    ''' </summary>
    Private ScanThread As Thread
    '*******************************************************************************************************
    '新线程处理
    '*******************************************************************************************************
    Private Sub StartScanReg()
        Dim i As Integer
        Dim CheckedScanItems As CheckedListBox.CheckedItemCollection = Me.clbSelectedItem.CheckedItems

        ' The checked entries are read on the scan thread when the scan begins; Start has already
        ' disabled the list, so the user cannot change them meanwhile.
        For i = 0 To CheckedScanItems.Count - 1
            With Me.ObjMyClsScanReg
                ' Each Case must match the item text from the designer exactly. An item renamed
                ' there without a matching Case is skipped without notice. Scans run in the order
                ' of the list, not the order of these Cases. Messages are pumped on the form's
                ' thread, which owns the controls: pumped here, the scan thread would handle them.
                Select Case CheckedScanItems.Item(i)
                    Case "Search invalid file and path values"
                        ' This one entry scans three roots in turn through the same method, with a
                        ' message pump after each.
                        .StartScanErrorMessage("HKEY_CURRENT_USER")
                        Me.Invoke(New MethodInvoker(AddressOf Application.DoEvents))
                        .StartScanErrorMessage("HKEY_LOCAL_MACHINE")
                        Me.Invoke(New MethodInvoker(AddressOf Application.DoEvents))
                        .StartScanErrorMessage("HKEY_USER")
                        Me.Invoke(New MethodInvoker(AddressOf Application.DoEvents))
                    Case "Search invalid uninstall"
                        .StartScanUselessUninstall()
                        Me.Invoke(New MethodInvoker(AddressOf Application.DoEvents))
                    Case "Search invalid Class and file Type"
                        .StartScanErrClassAndFileRelation()
                        Me.Invoke(New MethodInvoker(AddressOf Application.DoEvents))
                    Case "Search invalid TypeLib"
                        .StartScanTypeLib()
                        Me.Invoke(New MethodInvoker(AddressOf Application.DoEvents))
                    Case "Search invalid CLSID"
                        .StartScanCLSID()
                        Me.Invoke(New MethodInvoker(AddressOf Application.DoEvents))
                    Case "Search invalid Dll file"
                        .StartScanUselessDll()
                        Me.Invoke(New MethodInvoker(AddressOf Application.DoEvents))
                    Case "Search invalid help and font"
                        .StartScanWinHelpErr()
                        Me.Invoke(New MethodInvoker(AddressOf Application.DoEvents))
                    Case "Search invalid message of startmenu"
                        .StartScanStartMeunErr()
                        Me.Invoke(New MethodInvoker(AddressOf Application.DoEvents))
                    Case "Search unnecessary Window theme"
                        .StartScanUselessWinColor()
                        Me.Invoke(New MethodInvoker(AddressOf Application.DoEvents))
                    Case "Search unnecessary mouse appearances"
                        .StartScanUselessMouseShape()
                        Me.Invoke(New MethodInvoker(AddressOf Application.DoEvents))
                End Select
            End With
        Next

        ' On the form's thread, which owns the controls; a form closed meanwhile throws here, and
        ' nothing is left to show.
        Try
            Me.Invoke(New MethodInvoker(Sub()
                                            Me.clbSelectedItem.Enabled = True
                                            Me.btnStart.Enabled = True
                                            Me.btnStop.Enabled = False

                                            Me.StatusBar1.Text = "Completed. " & Me.ScanResuslt
                                        End Sub))
        Catch
        End Try
    End Sub

    ''' <summary>
    ''' Counts every row in the result list, whether or not it is checked. It reads the control, so
    ''' it is called on the form's thread, as both the completion Invoke and Stop do.
    ''' </summary>
    Private Function ScanResuslt() As String
        Return "Found " & Me.livScanResult.Items.Count & " invalid keys!"
    End Function

    '*******************************************************************************************************
    '开始扫描注册表
    '*******************************************************************************************************
    Private Sub btnStart_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnStart.Click
        ' The list and Start stay disabled until the scan ends or is stopped, so a second scan
        ' thread cannot be started over a running one.
        Me.clbSelectedItem.Enabled = False
        Me.btnStart.Enabled = False
        Me.btnStop.Enabled = True

        ' Clearing before the thread starts makes the final count reflect only this run; DoEvents
        ' lets the emptied list repaint first.
        Me.livScanResult.Items.Clear()
        Application.DoEvents()

        Me.ScanThread = New Thread(New ThreadStart(AddressOf Me.StartScanReg))
        ScanThread.Start()
    End Sub
    '*******************************************************************************************************
    '停止扫描注册表
    '*******************************************************************************************************
    Private Sub btnStop_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnStop.Click
        ' Nothing here means no scan was ever started, so there is no thread to abort.
        If Me.ScanThread Is Nothing Then Exit Sub

        ' While the scanner's blnAdding flag is set, the abort is held back. The loop pumps
        ' messages meanwhile, which lets through the scan thread's Invoke calls; without the pump
        ' they would wait on this thread forever.
        If Me.ObjMyClsScanReg.blnAdding = False Then
            Me.ScanThread.Abort()
        Else

            While Me.ObjMyClsScanReg.blnAdding
                Application.DoEvents()
            End While

            Me.ScanThread.Abort()
        End If
        ' Abort only asks the scan to end. The status below waits until it has, and until the
        ' rows and lines it left queued have landed.
        While Me.ScanThread.IsAlive
            Application.DoEvents()
        End While
        Application.DoEvents()

        ' Only once the thread has ended are the controls restored to the same state the
        ' completion path sets.
        Me.clbSelectedItem.Enabled = True
        Me.btnStart.Enabled = True
        Me.btnStop.Enabled = False

        Me.StatusBar1.Text = "Aborted. " & Me.ScanResuslt
    End Sub
    '*******************************************************************************************************
    '选择所有要扫描的项目[Listview]
    '*******************************************************************************************************
    Private Sub btnSelect_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnSelect.Click
        ' With no results there is nothing to toggle, and the caption is left as it is.
        If Me.livScanResult.Items.Count = 0 Then Exit Sub

        ' The button caption doubles as the toggle state: reading Select All, the list is passed
        ' with True and the caption flips to UnSelect All, and the reverse.
        If Me.btnSelect.Text = "Select All" Then
            Me.btnSelect.Text = "UnSelect All"
            MyClsListViewSet.UnOrChkAll(Me.livScanResult, True)
        Else
            Me.btnSelect.Text = "Select All"
            MyClsListViewSet.UnOrChkAll(Me.livScanResult, False)
        End If
    End Sub
    '*******************************************************************************************************
    '删除选择的无效注册表
    '*******************************************************************************************************
    Private Sub btnDelete_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnDelete.Click
        Dim dlgResult As DialogResult

        ' Declining, cancelling the save dialog, or a failed backup all leave the flag False, and
        ' deletion below still goes ahead.
        If Me.blnRegBackuped = False Then
            dlgResult = MessageBox.Show("It is very important to create a Backup of the Registry, do you want to create it?", "Warning", MessageBoxButtons.YesNo, MessageBoxIcon.Warning)
            If dlgResult = DialogResult.Yes Then
                ' The backup runs through its own handler, which waits for regedit to exit, so it
                ' finishes before deletion begins.
                Me.btnBackupRegistry_Click(sender, e)
                Application.DoEvents()
            End If
        End If

        Me.Cursor = Cursors.WaitCursor

        Me.StatusBar1.Text = "Deleting, please wait..."
        ' The status line was painted before this call only if a pump had already run; the text
        ' set just before is shown once messages are processed.
        Me.ObjMyClsScanReg.DelListViewItem(Me.livScanResult)
        Application.DoEvents()
        Me.StatusBar1.Text = "The select entries have been deleted!"

        Me.clbSelectedItem.Enabled = True
        Me.Cursor = Cursors.Default

    End Sub
    '*******************************************************************************************************
    '备份注册表
    '*******************************************************************************************************
    Private Sub btnBackupRegistry_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnBackupRegistry.Click
        Dim whichFile As String
        Dim TmpFileInfo As FileInfo
        Dim dlgResult As DialogResult

        With Me.sfdBackupReg
            .FileName = "BackupRegistry"
            .AddExtension = True
            .DefaultExt = "reg"
            .Filter = "Registry File(*.reg)|*.reg"
            .InitialDirectory = "c:\"
            .OverwritePrompt = True
            .Title = "Backup Registry"

            If .ShowDialog() = DialogResult.OK Then
                whichFile = .FileName
                .Dispose()
                Me.StatusBar1.Text = "Backuping Registry, please wait..."
                Application.DoEvents()
                Me.Cursor = Cursors.WaitCursor
                Try
                    ' The regedit path comes from the parent of the System folder, so
                    ' C:\Windows\system32 gives C:\Windows\regedit.exe. With /e and no key,
                    ' regedit exports the whole registry, and Wait=True blocks this thread until
                    ' regedit exits.
                    Shell(Directory.GetParent(Environment.GetFolderPath(Environment.SpecialFolder.System)).ToString & "\regedit.exe /e """ & whichFile & """", AppWinStyle.NormalFocus, True)
                    TmpFileInfo = New FileInfo(whichFile)
                    ' Length / 1024 / 1024 is the size in megabytes. A 12 MB file gives 12 < 30,
                    ' so the export runs once more; exactly 31457280 bytes gives 30, so it does
                    ' not. The second export overwrites the first and is not measured again.
                    If TmpFileInfo.Exists = False Or (TmpFileInfo.Length / 1024 / 1024) < 30 Then
                        Shell(Directory.GetParent(Environment.GetFolderPath(Environment.SpecialFolder.System)).ToString & "\regedit.exe /e """ & whichFile & """", AppWinStyle.NormalFocus, True)
                    End If
                    ' Shell tells nothing of how regedit ended, so a missing file is the failure.
                    If Not File.Exists(whichFile) Then Throw New FileNotFoundException("No backup was written.", whichFile)
                    ' The folder, not the file, is stored, so that Restore can open its dialog
                    ' there.
                    MyClsRegConfig.WriteRegConfig("BackupRegPath", Path.GetDirectoryName(whichFile))
                    ' This is reached only when the exports leave the file, and neither they nor
                    ' the config write raise an exception.
                    Me.blnRegBackuped = True
                    Me.StatusBar1.Text = "Backup Registry successfully!"
                    dlgResult = MessageBox.Show("Backup Registry successfully, do you want to view the backup file?", "Finish", MessageBoxButtons.YesNo, MessageBoxIcon.Information)
                    If dlgResult = DialogResult.Yes Then
                        System.Diagnostics.Process.Start(Path.GetDirectoryName(whichFile))
                    End If
                Catch ex As Exception
                    MessageBox.Show("Cannot backup Registry!", "Fail", MessageBoxButtons.OK, MessageBoxIcon.Information)
                End Try

                Me.Cursor = Cursors.Default
            End If
        End With
    End Sub
    '*******************************************************************************************************
    '恢复注册表
    '*******************************************************************************************************
    Private Sub btnRestoreBackup_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnRestoreBackup.Click
        ' An empty value from the config makes the dialog start at c:\ instead.
        Dim RegFilePath As String = MyClsRegConfig.ReadRegConfig("BackupRegPath")
        Dim whichFile As String

        With Me.ofdResRegistry
            .Filter = "Registry File(*.reg)|*.reg"
            .Title = "Restore Registry"
            If RegFilePath <> "" Then
                .InitialDirectory = RegFilePath
            Else
                .InitialDirectory = "c:\"
            End If

            If .ShowDialog() = DialogResult.OK Then
                whichFile = .FileName
                .Dispose()
                Me.StatusBar1.Text = "Restoring Registry, please wait..."
                Application.DoEvents()
                Me.Cursor = Cursors.WaitCursor
                Try
                    ' /s imports the file without regedit's confirmation prompt. Shell reports
                    ' nothing about the outcome, so the success message follows any run that does
                    ' not throw.
                    Shell(Directory.GetParent(Environment.GetFolderPath(Environment.SpecialFolder.System)).ToString & "\regedit.exe /s """ & whichFile & """", AppWinStyle.NormalFocus, True)
                    MessageBox.Show("Registry has been restored!", "Finish", MessageBoxButtons.OK, MessageBoxIcon.Information)
                    Me.StatusBar1.Text = "Registry has been restored!"
                Catch ex As Exception
                    MessageBox.Show("Cannot restore Registry!", "Fail", MessageBoxButtons.OK, MessageBoxIcon.Error)
                End Try

                Me.Cursor = Cursors.Default
            End If
        End With
    End Sub
    '*******************************************************************************************************
    '关闭时，如果线程仍在运行，则中止线程运行
    '*******************************************************************************************************
    Private Sub frmRegistryCleaner_Closing(ByVal sender As System.Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles MyBase.Closing
        Try
            ' When no scan was ever started, ScanThread is Nothing and the exception is swallowed
            ' by the empty Catch. A scan waiting on the form's thread is alive but not Running.
            If Me.ScanThread.IsAlive Then
                ' DoEvents paints the status text before the two-second sleep. The sleep blocks
                ' the form's thread for a fixed time and does not wait for the aborted thread to
                ' end.
                Me.ScanThread.Abort()
                Me.StatusBar1.Text = "Terminating thread..."
                Application.DoEvents()
                Thread.Sleep(2000)
            End If
        Catch
        End Try
    End Sub

    ''' <summary>
    ''' Passes the result list and the clicked column's event args to sortListView.
    ''' </summary>
    Private Sub livScanResult_ColumnClick(ByVal sender As Object, ByVal e As System.Windows.Forms.ColumnClickEventArgs) Handles livScanResult.ColumnClick
        sortListView(Me.livScanResult, e)
    End Sub
End Class
