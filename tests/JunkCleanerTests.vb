Imports System.IO
Imports System.Linq
Imports System.Reflection

' The Junk Cleaner on a temporary folder tree, which a test adds to the drive list.
Public Class JunkCleanerTests
    Implements IDisposable
    ''' <summary>
    ''' Reaches the protected event raisers OnMouseUp and OnColumnClick, and the message box's
    ''' private text field, through reflection.
    ''' </summary>
    Private Const NP As BindingFlags = BindingFlags.NonPublic Or BindingFlags.Instance

    ''' <summary>
    ''' A GUID-named folder for each test object, so runs do not share files; Dispose deletes it
    ''' with everything it holds.
    ''' </summary>
    Private ReadOnly Root As String = Path.Combine(Path.GetTempPath, "asc_junk_" & Guid.NewGuid.ToString("N"))
    ' The program reads Config.ini beside the running exe, which here is the test host.
    Private ReadOnly Ini As String = Path.Combine(Application.StartupPath, "Config.ini")
    ''' <summary>
    ''' The earlier Config.ini, which Dispose restores; Nothing means there was none, so Dispose
    ''' deletes the copy instead.
    ''' </summary>
    Private ReadOnly OldIni() As Byte

    Public Sub New()
        If File.Exists(Ini) Then OldIni = File.ReadAllBytes(Ini)
        File.Copy(Path.Combine(AppDomain.CurrentDomain.BaseDirectory, "Config.ini"), Ini, True)
        Directory.CreateDirectory(Root)
    End Sub

    Public Sub Dispose() Implements IDisposable.Dispose
        If OldIni Is Nothing Then File.Delete(Ini) Else File.WriteAllBytes(Ini, OldIni)
        Directory.Delete(Root, True)
    End Sub

    ''' <summary>
    ''' Writes a zero-filled file under Root, making its folders first: bytes = 0 gives New Byte(-1)
    ''' {}, an empty array, so a zero-byte file, and 1536 gives 1.5 KB.
    ''' </summary>
    Private Function Plant(ByVal name As String, Optional ByVal bytes As Integer = 1) As String
        Dim p As String = Path.Combine(Root, name)
        Directory.CreateDirectory(Path.GetDirectoryName(p))
        File.WriteAllBytes(p, New Byte(bytes - 1) {})
        Return p
    End Function

    ' A link to target (folder and name apart, as LinkInfo keeps them) after an ID list; unicode
    ' adds the Unicode offsets, the ANSI ones pointing at the same bytes.
    Private Sub WriteLnk(ByVal lnk As String, ByVal target As String, Optional ByVal unicode As Boolean = False)
        Dim enc As Text.Encoding = If(unicode, Text.Encoding.Unicode, Text.Encoding.UTF8)
        Dim z As Integer = If(unicode, 2, 1), hdr As Integer = If(unicode, &H24, &H1C)
        ' The folder with its trailing slash becomes the local base path and the file name the
        ' suffix, so ShellShortcut joins them back: Root & "/dir/" and "app.exe".
        Dim b() As Byte = enc.GetBytes(target.Substring(0, target.LastIndexOf("/") + 1))
        Dim s() As Byte = enc.GetBytes(Path.GetFileName(target))
        Dim w As New BinaryWriter(File.Create(lnk))
        ' Header: size 0x4C, a zeroed CLSID, LinkFlags 3 at 0x14 (ID list and LinkInfo present),
        ' then zeros up to 0x4C.
        w.Write(&H4C) : w.Write(New Byte(15) {}) : w.Write(3) : w.Write(New Byte(51) {})
        ' An ID list of size 4 and its 4 bytes; the reader adds 2 + 4, so LinkInfo starts at 0x52.
        w.Write(CShort(4)) : w.Write(New Byte(3) {})
        w.Write(hdr + b.Length + s.Length + 2 * z) : w.Write(hdr) : w.Write(1) : w.Write(0)
        ' The base path sits at hdr and the suffix after it and its terminator: an ANSI base path
        ' of 10 bytes puts the suffix at 0x1C + 10 + 1 = 39.
        w.Write(hdr) : w.Write(0) : w.Write(hdr + b.Length + z)
        ' The Unicode pair at 28 and 32 exists only with the 0x24 header; for a base path of 10
        ' characters the suffix is at 36 + 20 + 2 = 58.
        If unicode Then w.Write(hdr) : w.Write(hdr + b.Length + z)
        w.Write(b) : w.Write(New Byte(z - 1) {}) : w.Write(s) : w.Write(New Byte(z - 1) {})
        w.Close()
    End Sub

    ' The Junk Cleaner with a checked drive row for Root; its mouse-up enables Start.
    Private Function Open() As frmJunkCleaner
        Dim f As New frmJunkCleaner
        f.Show()
        f.LivDrv.Items.Add(Root).Checked = True
        ' Root becomes an extra drive row for the scan; OnMouseUp is protected, so the left-button
        ' event is raised through reflection.
        GetType(Control).GetMethod("OnMouseUp", NP).Invoke(f.LivDrv, New Object() {New MouseEventArgs(MouseButtons.Left, 1, 0, 0, 0)})
        Return f
    End Function

    Private Function Opts(ByVal f As frmJunkCleaner) As frmJunkCleanerOptions
        ' The form's own options dialog, taken from its private field, so tests can change options
        ' without showing it.
        Return Field(Of frmJunkCleanerOptions)(f, "ObjfrmJunkCleanerOptions")
    End Function

    Private Function Rows(ByVal lv As ListView) As String()
        ' Each row becomes "path below Root|second column", for example "sub/x.tmp|1.5"; a row
        ' with one column gives "name|".
        Return lv.Items.Cast(Of ListViewItem).Select(Function(r) r.Text.Replace(Root & "/", "") & "|" & If(r.SubItems.Count > 1, r.SubItems(1).Text, "")).ToArray
    End Function

    Private Sub ClickColumn(ByVal lv As ListView, ByVal column As Integer)
        GetType(ListView).GetMethod("OnColumnClick", NP).Invoke(lv, New Object() {New ColumnClickEventArgs(column)})
    End Sub

    ' Answering("Yes", action), also answering "OK" boxes; returns their texts.
    Private Function AnsweringYesAndOK(ByVal action As Action) As List(Of String)
        Dim okTexts As New List(Of String), t As New Timer With {.Interval = 50}
        AddHandler t.Tick, Sub()
            ' OpenForms is copied first because clicking OK closes a box, which changes the
            ' collection during the loop.
            For Each m As Form In Application.OpenForms.Cast(Of Form).ToArray
                Dim ok As Button = m.Controls.OfType(Of Button).FirstOrDefault(Function(b) b.Text = "OK")
                ' Only a form of the type named MessageBoxForm that has an OK button is answered,
                ' and its text is read from msgbox_text.
                If m.GetType.Name <> "MessageBoxForm" Or ok Is Nothing Then Continue For
                okTexts.Add(CStr(m.GetType.GetField("msgbox_text", NP).GetValue(m)))
                ok.PerformClick()
            Next
        End Sub
        t.Start()
        Answering("Yes", action)
        t.Dispose()
        Return okTexts
    End Function

    <Fact>
    Public Sub LoadListsDrivesAndReadsSkipSettings()
        ' The section and key are written in a different casing from the one the form reads, so
        ' getting False back shows that the read ignores case.
        ObjMyClsAccessINI.INIWrite(Ini, "otherset", "SKIP READ ONLY ATTRIBUTE FILES", "False")
        ' Both flags start opposite to the expected values, so the asserts show that the form set
        ' them from Config.ini.
        blnSkipSysFiles = False : blnSkipReadOnly = True
        Dim f As frmJunkCleaner = Open()
        Dim drv As ListViewItem = f.LivDrv.Items(0)
        Assert.Equal("/|Local Disk", drv.Text & "|" & drv.SubItems(1).Text)
        Assert.True(CDbl(drv.SubItems(2).Text) >= CDbl(drv.SubItems(3).Text) And CDbl(drv.SubItems(3).Text) > 0)
        Assert.Equal(16, f.ILDrv.Images(drv.ImageIndex).Width)
        Assert.True(blnSkipSysFiles)
        Assert.False(blnSkipReadOnly)
        f.Close()
    End Sub

    <Fact>
    Public Sub OptionsAreKeptInConfigAndReadBackNextRun()
        Dim f As frmJunkCleaner = Open(), o As frmJunkCleanerOptions = Opts(f)
        ' These edits are queued to run inside the dialog that btnOptions opens, so OK has written
        ' Config.ini before PerformClick returns.
        f.BeginInvoke(New MethodInvoker(Sub()
            o.txtFilter.Text = "*.xyz" : o.btnAddFilter.PerformClick()
            o.txtSkipFolder.Text = Root : o.btnAddSkipFolder.PerformClick()
            o.chkEmptyFolder.Checked = True : o.chkSkipSysFiles.Checked = False
            o.rbMove.Checked = True : o.txtMoveTo.Text = Root
            o.btnOK.PerformClick()
        End Sub))
        f.btnOptions.PerformClick()
        Assert.False(blnSkipSysFiles)
        f.Close()
        ' A new form makes a new options dialog, which reads Config.ini, so these checks see only
        ' what OK wrote there.
        f = Open() : o = Opts(f)
        Assert.Contains("*.xyz", o.lstFilter.Items.Cast(Of String))
        Assert.Equal(New String() {Root}, o.lstSkipFolder.Items.Cast(Of String).ToArray)
        Assert.True(o.chkEmptyFolder.Checked And o.chkInvalidFolder.Checked)
        Assert.Equal(Root, o.GetDelTypeAndDir)
        Assert.False(blnSkipSysFiles)
        f.Close()
    End Sub

    <Fact>
    Public Sub StartListsEachKindOfJunkAndCompletes()
        For Each n As String In {"a.tmp", "b.~ab", "~c.txt", "mscreate.dir", "Thumbs.db", "data.bak", "keep.txt", "sub/x.tmp", "~old/keep.txt", "skip/y.tmp"}
            Plant(n, 1536)
        Next
        Plant("zero.dat", 0)
        ' Thousands of status lines: none may cost a folder its rows.
        For d As Integer = 1 To 400
            For j As Integer = 1 To 80
                Plant("bulk/d" & d & "/f" & j & ".txt")
            Next
            Plant("bulk/d" & d & "/z.dat", 0)
        Next
        File.SetAttributes(Plant("ro.tmp"), FileAttributes.ReadOnly)
        Directory.CreateDirectory(Root & "/empty")
        Directory.CreateDirectory(Root & "/skip/e")
        WriteLnk(Root & "/dead.lnk", Root & "/gone.exe")
        WriteLnk(Root & "/live.lnk", Root & "/keep.txt")
        Dim f As frmJunkCleaner = Open(), o As frmJunkCleanerOptions = Opts(f)
        o.lstFilter.Items.Clear()
        o.lstFilter.Items.AddRange(New String() {"*.tmp", "*.~*", "~*.*", "mscreate.*", "thumbs.db", "*.bak"})
        o.lstSkipFolder.Items.Add(Root & "/skip")
        o.chkEmptyFolder.Checked = True
        ' A stale row that Start must clear.
        f.livScanFile.Items.Add("left from an earlier scan")
        f.btnStart.PerformClick()
        WaitFor(Function() f.StatusBar1.Text.StartsWith("Completed. "), 60)
        Dim lnk As Double = New FileInfo(Root & "/dead.lnk").Length / 1024
        ' Both sides are sorted ordinally, so the set of rows is checked, not their order; ro.tmp,
        ' anything under skip, and live.lnk, whose target exists, must be absent.
        Assert.Equal(New String() {"a.tmp|1.5", "b.~ab|1.5", "dead.lnk|" & lnk, "empty|空目录", "mscreate.dir|1.5", "sub/x.tmp|1.5", "Thumbs.db|1.5",
                                   "zero.dat|0", "~c.txt|1.5", "~old|Invalid folder"}.Concat(Enumerable.Range(1, 400).Select(Function(d) "bulk/d" & d & "/z.dat|0")).OrderBy(Function(r) r, StringComparer.Ordinal),
                     Rows(f.livScanFile).OrderBy(Function(r) r, StringComparer.Ordinal))
        ' Six listed 1536-byte files give 9 KB, plus the size of the dead link; zero-byte files
        ' and folders add nothing, and 410 is the 10 named rows plus the 400 z.dat files.
        Assert.Equal("Completed. Total 410 Junk files. You will save " & Format(9 + lnk, "0.00") & "KB disk space.", f.StatusBar1.Text)
        Assert.True(f.btnStart.Text = "Start" And f.LivDrv.Enabled And f.btnOptions.Enabled)
        f.Close()
    End Sub

    <Fact>
    Public Sub StopAbortsTheScan()
        ' Every file is junk, so the rows come one after another.
        For i As Integer = 1 To 1000
            ' i \ 50 spreads the files over the folders d0 to d20.
            Plant("d" & i \ 50 & "/f" & i & ".tmp")
        Next
        Dim f As frmJunkCleaner = Open()
        ' Stopped three times, a while after its first row: nothing of a stopped scan comes after,
        ' and far fewer rows than the full scan's 1000 are listed.
        For Each round As Integer In {1, 2, 3}
            f.btnStart.PerformClick()
            StopWhenUnderWay(f, Function() f.StatusBar1.Text.StartsWith("Analyzing ") And f.livScanFile.Items.Count > 0, f.btnStart)
            ' The count in the status line must equal the rows listed, so no row may arrive after
            ' the abort.
            Assert.StartsWith("Aborted. Total " & f.livScanFile.Items.Count & " Junk files.", f.StatusBar1.Text)
            ' At most half of the 1000 files, so the scan stopped early.
            Assert.InRange(f.livScanFile.Items.Count, 1, 500)
            Assert.True(f.btnStart.Text = "Start" And f.LivDrv.Enabled And f.btnOptions.Enabled)
        Next
        f.Close()
    End Sub

    <Fact>
    Public Sub SelectAllChecksThenUnchecksEveryRow()
        Dim f As frmJunkCleaner = Open()
        ' With no rows, a click leaves the caption as Select All.
        f.btnSelect.PerformClick()
        Assert.Equal("Select All", f.btnSelect.Text)
        f.livScanFile.Items.Add("a") : f.livScanFile.Items.Add("b").Checked = True
        ' One row is already checked, yet this click checks both; the next click unchecks every
        ' row.
        f.btnSelect.PerformClick()
        Assert.Equal(2, f.livScanFile.CheckedItems.Count)
        f.btnSelect.PerformClick()
        Assert.Equal(0, f.livScanFile.CheckedItems.Count)
        f.Close()
    End Sub

    <Theory, InlineData("Delete"), InlineData("Recycle"), InlineData("Move")>
    Public Sub DeleteRemovesCheckedFilesAndFoldersAsTheOptionsSay(ByVal mode As String)
        Dim f As frmJunkCleaner = Open(), o As frmJunkCleanerOptions = Opts(f)
        o.rbDelete.Checked = mode = "Delete" : o.rbRecycle.Checked = mode = "Recycle" : o.rbMove.Checked = mode = "Move"
        o.txtMoveTo.Text = Root & "/moved"
        ' A file, a folder that still holds a file, a path that was never created and so fails,
        ' and a row left unchecked.
        For Each p As String In {Plant("f.tmp"), Path.GetDirectoryName(Plant("~d/in.txt")), Root & "/gone.tmp", Plant("unchecked.tmp")}
            f.livScanFile.Items.Add(p).Checked = Not p.EndsWith("unchecked.tmp")
        Next
        Dim okTexts As List(Of String) = AnsweringYesAndOK(Sub() f.btnDelete.PerformClick())
        ' Removed paths leave the list, while the failed one and the unchecked one stay; the
        ' folder counts among the 2 deleted files.
        Assert.Equal(New String() {"gone.tmp|", "unchecked.tmp|"}, Rows(f.livScanFile))
        Assert.Equal(New String() {"1 files not be deleted! Please close other application and try again."}, okTexts.ToArray)
        Assert.Equal("2 files deleted, and 1 files not be deleted!", f.StatusBar1.Text)
        Assert.False(File.Exists(Root & "/f.tmp") Or Directory.Exists(Root & "/~d"))
        ' Only Move leaves the items under the Move To folder, with the folder name kept.
        Assert.Equal(mode = "Move", File.Exists(Root & "/moved/f.tmp") And File.Exists(Root & "/moved/~d/in.txt"))
        f.Close()
    End Sub

    <Fact>
    Public Sub ColumnClickSortsByThatColumnAndAgainReverses()
        Dim f As frmJunkCleaner = Open()
        For Each r As String() In {New String() {"b", "10"}, New String() {"c", "Invalid folder"}, New String() {"a", "9"}}
            f.livScanFile.Items.Add(New ListViewItem(r))
        Next
        ClickColumn(f.livScanFile, 1)
        ' Sizes compare as numbers, so 9 comes before 10 even though "10" sorts first as text, and
        ' "Invalid folder" comes after them.
        Assert.Equal(New String() {"a|9", "b|10", "c|Invalid folder"}, Rows(f.livScanFile))
        ' A second click on the same column reverses the order; clicking another column sorts
        ' ascending again.
        ClickColumn(f.livScanFile, 1)
        Assert.Equal(New String() {"c|Invalid folder", "b|10", "a|9"}, Rows(f.livScanFile))
        ClickColumn(f.livScanFile, 0)
        Assert.Equal(New String() {"a|9", "b|10", "c|Invalid folder"}, Rows(f.livScanFile))
        f.Close()
    End Sub

    <Fact>
    Public Sub ShortcutTargetIsReadFromTheLinkFile()
        WriteLnk(Root & "/a.lnk", Root & "/dir/app.exe")
        ' The non-ASCII name goes through the Unicode offsets.
        WriteLnk(Root & "/u.lnk", Root & "/dir/äpp.exe", True)
        Assert.Equal(Root & "/dir/app.exe", New clsShortcut.ShellShortcut(Root & "/a.lnk").Path)
        Assert.Equal(Root & "/dir/äpp.exe", New clsShortcut.ShellShortcut(Root & "/u.lnk").Path)
        ' With 100 zero bytes, the first Int32 is 0, not 0x4C, so the constructor throws.
        Assert.ThrowsAny(Of Exception)(Function() New clsShortcut.ShellShortcut(Plant("x.lnk", 100)))
    End Sub

    <Fact>
    Public Sub IniWritesIntoItsSectionAndReadsIgnoringCase()
        Dim p As String = Root & "/t.ini"
        File.WriteAllLines(p, {"[A]", "k=1", "", "[B]", "k=2"})
        ObjMyClsAccessINI.INIWrite(p, "a", "New", "3")
        ObjMyClsAccessINI.INIWrite(p, "B", "K", "4")
        ObjMyClsAccessINI.INIWrite(p, "C", "k", "5")
        ' A new key goes last in its section, before the blank line; a key matched ignoring case
        ' takes the new casing; an unknown section is appended at the end.
        Assert.Equal(New String() {"[A]", "k=1", "New=3", "", "[B]", "K=4", "[C]", "k=5"}, File.ReadAllLines(p))
        Assert.Equal("3", ObjMyClsAccessINI.INIRead(p, "A", "NEW"))
        Assert.Equal("", ObjMyClsAccessINI.INIRead(p, "A", "x"))
    End Sub

    <Fact>
    Public Sub MoveFailsWithoutAFullFolderOrOntoATakenName()
        Dim a As String = Plant("a.tmp"), taken As String = Plant("to/a.tmp", 3)
        ' ShellMove returns 1, failure, for an empty, a relative and an occupied destination, and
        ' neither file changes.
        Assert.Equal(1, FileOperate.ShellMove(a, ""))
        Assert.Equal(1, FileOperate.ShellMove(a, "to"))
        Assert.Equal(1, FileOperate.ShellMove(a, Root & "/to"))
        Assert.True(File.Exists(a) And New FileInfo(taken).Length = 3)
    End Sub

    <Fact>
    Public Sub FileFactsTheScansTest()
        ' GetFileSize returns kilobytes, so one byte is 1 / 1024.
        Assert.Equal(1 / 1024, MyClsGetFileInfo.GetFileSize(Plant("one")))
        Directory.CreateDirectory(Root & "/.h")
        ' A folder whose name starts with a dot counts as hidden; Root does not.
        Assert.True(MyClsGetFileInfo.IsHiddenDir(Root & "/.h") And Not MyClsGetFileInfo.IsHiddenDir(Root))
        Assert.True(MyClsGetFileInfo.isSpecialFolderName(Environment.GetFolderPath(Environment.SpecialFolder.Personal) & "/"))
        Assert.False(MyClsGetFileInfo.isSpecialFolderName(Root))
    End Sub
End Class
