' Lists the local and removable drives with their sizes, scans the checked ones on a worker thread
' and offers to delete, recycle or move the junk files it finds. The scanner object fills
' livScanFile, learning this form through its shared ofrmJC field and the list through
' SetListViewName. One options form lives as long as this form, so the options dialog and the scan
' read the same instance. btnStart's caption holds the Start/Stop state. The status bar's totals
' come from CalResultShow, which reads the result list.
Imports System.Threading
Imports clsShortcut
Imports Microsoft.Win32

Public Class frmJunkCleaner

    Public Sub New()
        MyBase.New()

        'This call is required by the Windows Form Designer.
        InitializeComponent()

        'Add any initialization after the InitializeComponent() call

    End Sub

    ''' <summary>
    ''' Used by StartScan on the scan thread, and by btnStart_Click on the form's thread, which
    ''' polls its blnAdding flag.
    ''' </summary>
    Dim ObjMyClsScanDirAndFile As New ScanDirAndFile.MyClsScanDirAndFile
    ''' <summary>
    ''' StartScan reads this form's filter and skip-folder lists and check boxes, and btnDelete
    ''' reads its delete target, so its settings persist across dialog openings.
    ''' </summary>
    Dim ObjfrmJunkCleanerOptions As New frmJunkCleanerOptions
    ''' <summary>
    ''' Loop counter for CalResultShow; btnDelete_Click declares its own local i, which hides this
    ''' one.
    ''' </summary>
    Dim i As Integer
    ''' <summary>
    ''' Nothing until the first Start, and replaced on each later Start.
    ''' </summary>
    Dim ScanThread As Thread

    'Form Load
    ' ====================================================================================
    Private Sub frmJunkCleaner_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        ' Set before any scan can start, so the scanner always has this form to refer back to.
        ScanDirAndFile.MyClsScanDirAndFile.ofrmJC = Me
        getDrive()
        ' Both values go through CType from the INI text, so "True", "False" or a numeric string
        ' converts, and any other text throws out of Load.
        blnSkipSysFiles = CType(ObjMyClsAccessINI.INIRead(Application.StartupPath & "\Config.ini", "OtherSet", "Skip System attribute files"), Boolean)
        blnSkipReadOnly = CType(ObjMyClsAccessINI.INIRead(Application.StartupPath & "\Config.ini", "OtherSet", "Skip Read Only attribute files"), Boolean)
    End Sub
    ' ====================================================================================
    'Get All Driver
    Private Sub getDrive()
        Dim DrvDsc(3) As String
        Dim DrvTy As String
        Dim oneDrv As String
        Dim oneLVI As ListViewItem
        For Each oneDrv In System.Environment.GetLogicalDrives
            ' ToLower makes the skip of drive A case-insensitive.
            If oneDrv.ToLower = "a:\" Then Continue For
            ' A fresh row each drive, so a size lookup that throws leaves its cells empty.
            ReDim DrvDsc(3)
            DrvTy = GetADriveType(oneDrv)
            ' Any type string other than these two leaves the drive out of the list.
            If DrvTy = "Local Disk" Or DrvTy = "Removeable Disk" Then
                Try
                    DrvDsc(0) = oneDrv
                    DrvDsc(1) = DrvTy
                    DrvDsc(2) = GetDiskTotalSpacMB(oneDrv)
                    DrvDsc(3) = GetDiskFreeSpacMB(oneDrv)
                Catch
                End Try
                oneLVI = New ListViewItem(DrvDsc)
                ' One image is appended per listed drive, and the row takes the last index, so row
                ' and icon stay paired even when earlier drives were skipped.
                ILDrv.Images.Add(MyClsIcon.GetDefaultIcon(DrvDsc(0), MyClsIcon.IconSize.SmallIcon, ""))
                oneLVI.ImageIndex = ILDrv.Images.Count - 1
                LivDrv.Items.Add(oneLVI)
                Application.DoEvents()
            End If
        Next
    End Sub

    ''' <summary>
    ''' Sums the second column as numbers, silently skipping cells that do not convert. For example,
    ''' rows reading 1.5 and 1234 give "Total 2 Junk files. You will save 1,235.50KB disk space."
    ''' </summary>
    Protected Function CalResultShow() As String
        Dim totalKB As Double
        For i = 0 To livScanFile.Items.Count - 1
            Try
                totalKB += CType(livScanFile.Items(i).SubItems(1).Text, Double)
            Catch
            End Try
        Next
        Return "Total " & livScanFile.Items.Count & " Junk files. You will save " & Format(totalKB, "###,###,##0.00") & "KB disk space."
    End Function

    Private Sub btnStart_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnStart.Click

        ' The caption is the only record of whether a scan is running.
        If btnStart.Text = "Start" Then
            btnStart.Text = "Stop"
            LivDrv.Enabled = False
            btnStart.Text = "Stop"
            btnOptions.Enabled = False
            ' The scan runs off the form's thread, so the form keeps responding and Stop can be
            ' clicked.
            ScanThread = New Thread(AddressOf StartScan)
            ScanThread.Start()

        Else
            btnStart.Text = "Start"
            ' If the scanner is between rows, the thread is aborted at once. Otherwise the loop
            ' pumps messages until blnAdding clears, so the row being added can finish on this
            ' thread first.
            If ObjMyClsScanDirAndFile.blnAdding = False Then
                ScanThread.Abort()
            Else
                Do While ObjMyClsScanDirAndFile.blnAdding
                    Application.DoEvents()
                Loop
                ScanThread.Abort()
            End If
            ' Abort only asks the scan to end. The status below waits until it has, and until
            ' the rows and lines it left queued have landed.
            Do While ScanThread.IsAlive
                Application.DoEvents()
            Loop
            ' One more pump after the thread ends lets any queued row or status change land before
            ' the totals are read.
            Application.DoEvents()

            LivDrv.Enabled = True
            btnStart.Text = "Start"
            btnOptions.Enabled = True
            ' The totals count whatever rows were added before the abort.
            StatusBar1.Text = "Aborted. " & CalResultShow()
        End If
    End Sub

    ''' <summary>
    ''' The scan thread's entry: a fresh list, then for each checked drive the scans that the
    ''' options turn on (the filtered-file scan always runs). An error on one drive leaves the
    ''' other drives to scan. Stop aborts the thread; if the scan reaches the Completed lines below
    ''' first, Stop's own line still comes after them.
    ''' </summary>
    Private Sub StartScan()
        Dim oneDrv As ListViewItem
        ' Each array is sized from its options list, so an empty list gives a zero-length array.
        ' The copies fix the filters for the whole scan even if the dialog changes them later.
        Dim strFilter(ObjfrmJunkCleanerOptions.lstFilter.Items.Count - 1) As String
        Dim strSkipFolder(ObjfrmJunkCleanerOptions.lstSkipFolder.Items.Count - 1) As String
        ObjfrmJunkCleanerOptions.lstFilter.Items.CopyTo(strFilter, 0)
        ObjfrmJunkCleanerOptions.lstSkipFolder.Items.CopyTo(strSkipFolder, 0)
        ' On the form's thread, where the scanner adds its rows.
        livScanFile.Invoke(New MethodInvoker(AddressOf livScanFile.Items.Clear))
        ' The scanner adds its rows to whatever list view it was last given here.
        ObjMyClsScanDirAndFile.SetListViewName = livScanFile
        With ObjfrmJunkCleanerOptions
            ' Each checked row's text is the drive root listed by getDrive, such as "C:\".
            For Each oneDrv In LivDrv.CheckedItems
                Try
                    If .chkInvalidFolder.Checked Then ObjMyClsScanDirAndFile.StartScanUnlessDir(oneDrv.Text, strSkipFolder)
                    If .chkEmptyFolder.Checked Then ObjMyClsScanDirAndFile.StartScanNullDir(oneDrv.Text, strSkipFolder)
                    ' The invalid-shortcut and zero-byte check boxes are passed as flags, so the
                    ' file scan runs for every drive and only its extra tests depend on options.
                    ObjMyClsScanDirAndFile.StartScanFile(oneDrv.Text, strFilter, strSkipFolder, .chkInvalidShortcut.Checked, .chk0Byte.Checked)
                Catch
                End Try
            Next
        End With
        ' On the form's thread; a form closed meanwhile throws here, and nothing is left to show.
        Try
            Invoke(New MethodInvoker(Sub()
                                         LivDrv.Enabled = True
                                         btnStart.Text = "Start"
                                         btnOptions.Enabled = True
                                         StatusBar1.Text = "Completed. " & CalResultShow()
                                     End Sub))
        Catch
        End Try
    End Sub

    Private Sub btnOptions_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnOptions.Click
        ' The same instance is reopened each time, so the choices made earlier are still set.
        ObjfrmJunkCleanerOptions.ShowDialog()
    End Sub

    Private Sub btnSelect_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnSelect.Click
        ' Nothing happens on an empty list. Otherwise the caption flips, and it sets whether every
        ' row is checked or unchecked.
        If livScanFile.Items.Count <> 0 Then
            If btnSelect.Text = "Select All" Then
                btnSelect.Text = "UnSelect All"
                MyClsListViewSet.UnOrChkAll(livScanFile, True)
            Else
                btnSelect.Text = "Select All"
                MyClsListViewSet.UnOrChkAll(livScanFile, False)
            End If
        End If
    End Sub

    Private Sub btnDelete_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnDelete.Click

        Cursor = Cursors.WaitCursor
        StatusBar1.Text = "Deleting files..."
        ' Local success and failure counts for this run. An exception thrown by a file call
        ' increments neither.
        Dim i, n As Short
        With livScanFile.CheckedItems
            Dim DelFile As ListViewItem
            Dim delWhere As String
            Dim dlgResult As DialogResult

            i = 0
            n = 0
            ' "Delete" and "Recycle" select those branches. Any other returned text is used as the
            ' folder to move the files into.
            delWhere = ObjfrmJunkCleanerOptions.GetDelTypeAndDir()
            If delWhere = "Delete" Then
                dlgResult = MessageBox.Show("Strongly recommend to close all other applications before deleting! Delete the files?", "Confirm files delete", MessageBoxButtons.YesNo, MessageBoxIcon.Warning)
                If dlgResult = DialogResult.Yes Then
                    For Each DelFile In livScanFile.CheckedItems
                        Cursor = Cursors.WaitCursor
                        Try
                            ' A return of 0 counts as success and removes the row. Any other
                            ' return counts as a failure and leaves the row checked.
                            If FileOperate.ShellDirectDelete(DelFile.Text) = 0 Then
                                DelFile.Remove()
                                i += 1
                            Else
                                n += 1
                                Exit Try
                            End If
                        Catch
                        End Try
                        ' Pumping messages after each file keeps the form repainting and the
                        ' running count in the status bar current.
                        Application.DoEvents()
                        StatusBar1.Text = "Deleting files... , " & CStr(i) & " files deleted, and " & CStr(n) & " files not be deleted!"
                    Next
                End If
            ElseIf delWhere = "Recycle" Then
                dlgResult = MessageBox.Show("Strongly recommend to close all other applications before deleting! Delete files to Recycle Bin?", "Confirm files delete", MessageBoxButtons.YesNo, MessageBoxIcon.Warning)
                If dlgResult = DialogResult.Yes Then
                    For Each DelFile In livScanFile.CheckedItems
                        Cursor = Cursors.WaitCursor
                        Try
                            If FileOperate.ShellDelToRecycled(DelFile.Text) = 0 Then
                                DelFile.Remove()
                                i += 1
                            Else
                                n += 1
                                Exit Try
                            End If
                        Catch
                        End Try
                        Application.DoEvents()
                        StatusBar1.Text = "Deleting files... , " & CStr(i) & " files deleted, and " & CStr(n) & " files not be deleted!"
                    Next
                End If
            Else
                dlgResult = MessageBox.Show("Strongly recommend to close all other applications before deleting! Move files to " & delWhere & " ?", "Confirm files Move", MessageBoxButtons.YesNo, MessageBoxIcon.Warning)
                If dlgResult = DialogResult.Yes Then
                    For Each DelFile In livScanFile.CheckedItems
                        Cursor = Cursors.WaitCursor
                        Try
                            If FileOperate.ShellMove(DelFile.Text, delWhere) = 0 Then
                                DelFile.Remove()
                                i += 1
                            Else
                                n += 1
                                Exit Try
                            End If
                        Catch
                            Application.DoEvents()
                        End Try
                        Application.DoEvents()
                        StatusBar1.Text = "Deleting files... , " & CStr(i) & " files deleted, and " & CStr(n) & " files not be deleted!"
                    Next
                End If
            End If
        End With
        livScanFile.Refresh()
        ' The message box appears only when at least one file reported failure. When nothing was
        ' deleted, as after No or with no row checked, the counts are shown.
        If n = 0 And i > 0 Then
            StatusBar1.Text = "The selected files have been deleted!"
        Else
            If n > 0 Then MessageBox.Show(CStr(n) & " files not be deleted! Please close other application and try again.", "Deleting finished", MessageBoxButtons.OK, MessageBoxIcon.Information)
            StatusBar1.Text = CStr(i) & " files deleted, and " & CStr(n) & " files not be deleted!"
        End If
        i = 0
        n = 0
        ' Re-enabled here as well, whatever state the scan buttons left it in.
        LivDrv.Enabled = True
        Cursor = Cursors.Default
    End Sub

    Private Sub frmJunkCleaner_Closing(ByVal sender As System.Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles MyBase.Closing
        Try
            ' If no scan was ever started, ScanThread is Nothing, and the Catch absorbs the
            ' resulting exception. A scan waiting for its row to be added on this thread is alive
            ' but not Running.
            If ScanThread.IsAlive Then
                ScanThread.Abort()
                StatusBar1.Text = "Terminating thread..."
                Application.DoEvents()
                ' The close is never cancelled, so after this two-second pause the form closes
                ' whether or not the thread has ended.
                Thread.Sleep(2000)
            End If
        Catch
        End Try
    End Sub

    Private Sub LivDrv_MouseUp(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles LivDrv.MouseUp
        ' Start is enabled only while at least one drive is checked, and the check runs when the
        ' mouse button is released over the drive list.
        If LivDrv.CheckedItems.Count = 0 Then
            btnStart.Enabled = False
        Else
            btnStart.Enabled = True
        End If
    End Sub

    Private Sub livScanFile_ColumnClick(ByVal sender As Object, ByVal e As System.Windows.Forms.ColumnClickEventArgs) Handles livScanFile.ColumnClick
        ' The clicked column's event arguments are passed through, so sortListView decides the
        ' column and order.
        sortListView(livScanFile, e)
    End Sub

End Class
