Imports System.IO
Imports Microsoft.Win32
Imports AdvancedSystemCleaner

''' <summary>
''' The Privacy Protector driven as the user does. Each test puts back the stored checks and
''' removes the keys, values and files it writes.
''' </summary>
Public Class PrivacyProtectorTests
    Implements IDisposable

    ''' <summary>
    ''' Prefix shared by the Explorer keys under HKCU; it ends in a backslash so subkey names are
    ''' appended to it directly.
    ''' </summary>
    Private Const strExplorer As String = "Software\Microsoft\Windows\CurrentVersion\Explorer\"
    ''' <summary>
    ''' The cleanup must clear only the LastKey value here, while other values such as View stay, as
    ''' the last test checks.
    ''' </summary>
    Private Const strRegedit As String = "Software\Microsoft\Windows\CurrentVersion\Applets\Regedit"
    ''' <summary>
    ''' Written into every planted value and onto the clipboard; HasTestValue recognises a plant
    ''' only by this exact string.
    ''' </summary>
    Private Const strTestValue As String = "asc-privacy-test"
    ''' <summary>
    ''' Computed once, before any test writes: the first missing key on the config path, or Nothing
    ''' when the whole path exists. Dispose uses it to choose between deleting the new tree and
    ''' restoring the stored values.
    ''' </summary>
    Private ReadOnly strConfigTop As String = NewTopKey(MyClsRegConfig.KeyPath)
    ''' <summary>
    ''' Snapshot of the config key's values taken in New; Dispose writes each back and deletes any
    ''' value not in it.
    ''' </summary>
    Private ReadOnly dicStored As New Dictionary(Of String, Object)
    ''' <summary>
    ''' Top keys that did not exist before a write; each is deleted with its whole tree, so every
    ''' key below it goes too.
    ''' </summary>
    Private ReadOnly lstNewKeys As New List(Of String)
    ''' <summary>
    ''' Pairs of key path and value name written into keys that already existed; only that value is
    ''' deleted, so the key and its other values stay.
    ''' </summary>
    Private ReadOnly lstNewValues As New List(Of String())
    ''' <summary>
    ''' Every form opened through Open, closed in Dispose so no window outlives its test.
    ''' </summary>
    Private ReadOnly lstForms As New List(Of Form)

    Public Sub New()
        ' When the config key is missing the dictionary stays empty; strConfigTop is then not
        ' Nothing and Dispose deletes the key instead of restoring values.
        Dim RK As RegistryKey = Registry.CurrentUser.OpenSubKey(MyClsRegConfig.KeyPath)
        If RK Is Nothing Then Exit Sub
        For Each strName As String In RK.GetValueNames
            dicStored(strName) = RK.GetValue(strName)
        Next
        RK.Close()
    End Sub

    Public Sub Dispose() Implements IDisposable.Dispose
        ' The form stores its checks when it closes, as the first test shows, so forms are closed
        ' before the registry is put back; otherwise a late save would overwrite the restore.
        For Each f As Form In lstForms
            If Not f.IsDisposed Then f.Close()
        Next
        ' Adding the config top here lets the key loop below delete the whole config tree when it
        ' did not exist before the test.
        If strConfigTop IsNot Nothing Then lstNewKeys.Add(strConfigTop)
        Dim RK As RegistryKey = Registry.CurrentUser.OpenSubKey(MyClsRegConfig.KeyPath, True)
        ' Only when the config key existed beforehand: values the test added are deleted, then
        ' each snapshot value is written back over any change.
        If RK IsNot Nothing AndAlso strConfigTop Is Nothing Then
            For Each strName As String In RK.GetValueNames
                If Not dicStored.ContainsKey(strName) Then RK.DeleteValue(strName)
            Next
            For Each kv As KeyValuePair(Of String, Object) In dicStored
                RK.SetValue(kv.Key, kv.Value)
            Next
            RK.Close()
        End If
        For Each strKey As String In lstNewKeys
            ' Passing False ignores keys that are already gone, for instance after the cleanup
            ' removed them.
            Registry.CurrentUser.DeleteSubKeyTree(strKey, False)
        Next
        For Each arrValue As String() In lstNewValues
            RK = Registry.CurrentUser.OpenSubKey(arrValue(0), True)
            ' Each entry is {key path, value name}; a missing key or value is skipped, since the
            ' cleanup may have removed it first.
            If RK IsNot Nothing Then RK.DeleteValue(arrValue(1), False) : RK.Close()
        Next
    End Sub

    ''' <summary>The first key of the path that does not exist, or Nothing.</summary>
    Private Shared Function NewTopKey(ByVal strKeyPath As String) As String
        ' Walks the path from its first segment: for "A\B\C" it opens "A", then "A\B", then
        ' "A\B\C", and returns the first that fails. Deleting that one tree removes everything
        ' CreateSubKey would add.
        Dim arrParts() As String = strKeyPath.Split("\"c)
        For i As Integer = 1 To arrParts.Length
            Dim strPath As String = String.Join("\", arrParts, 0, i)
            Dim RK As RegistryKey = Registry.CurrentUser.OpenSubKey(strPath)
            If RK Is Nothing Then Return strPath
            RK.Close()
        Next
        Return Nothing
    End Function

    Private Sub WriteTestValue(ByVal strKeyPath As String, ByVal strName As String)
        ' Must run before CreateSubKey: afterwards the whole path exists and NewTopKey would give
        ' Nothing, losing the record of the new keys.
        Dim strTop As String = NewTopKey(strKeyPath)
        If strTop Is Nothing Then lstNewValues.Add(New String() {strKeyPath, strName}) Else lstNewKeys.Add(strTop)
        Dim RK As RegistryKey = Registry.CurrentUser.CreateSubKey(strKeyPath)
        RK.SetValue(strName, strTestValue)
        RK.Close()
    End Sub

    Private Shared Function HasTestValue(ByVal strKeyPath As String, ByVal strName As String) As Boolean
        Dim RK As RegistryKey = Registry.CurrentUser.OpenSubKey(strKeyPath)
        If RK Is Nothing Then Return False
        ' A missing value reads as "", which never equals the test string, so a cleared value and
        ' a missing key both give False.
        HasTestValue = CStr(RK.GetValue(strName, "")) = strTestValue
        RK.Close()
    End Function

    ''' <summary>Opens the window with nothing checked, as Unselect All leaves it.</summary>
    Private Function OpenUnchecked() As frmPrivacyProtector
        OpenUnchecked = Open()
        ' The button reads "Select All" only when nothing is checked; otherwise checks stored by
        ' an earlier run remain, and one click clears them all.
        If OpenUnchecked.btnSelectAll.Text <> "Select All" Then OpenUnchecked.btnSelectAll.PerformClick()
    End Function

    Private Function Open() As frmPrivacyProtector
        Dim f As New frmPrivacyProtector
        lstForms.Add(f)
        f.Show()
        ' Processes the messages queued by Show before the test reads or clicks the controls.
        Application.DoEvents()
        Return f
    End Function

    Private Shared Function Row(ByVal f As frmPrivacyProtector, ByVal strText As String) As TreeListViewItem
        ' Searches group rows and then their entries, one level deep; an unknown text throws with
        ' the text as message, so a renamed row fails the test plainly.
        For Each eachGroup As TreeListViewItem In f.TreeListView1.Items
            If eachGroup.Text = strText Then Return eachGroup
            For Each eachEntry As TreeListViewItem In eachGroup.Items
                If eachEntry.Text = strText Then Return eachEntry
            Next
        Next
        Throw New ArgumentException(strText)
    End Function

    ''' <summary>Clicks a shown row's check box through the list's own mouse handlers.</summary>
    Private Shared Sub ClickCheckBox(ByVal f As frmPrivacyProtector, ByVal strText As String)
        Dim ObjRow As ListViewItem = Row(f, strText)
        ' The inner control that takes mouse input and the row's check box rectangle are both read
        ' by field name through Field.
        Dim ctlItems As Control = Field(Of Control)(f.TreeListView1, "item_control")
        Dim rcBox As Drawing.Rectangle = Field(Of Drawing.Rectangle)(ObjRow, "CheckRectReal")
        ' Integer division finds the box centre: a box at (4, 20) sized 13 by 13 is clicked at
        ' (10, 26).
        Dim e As New MouseEventArgs(MouseButtons.Left, 1, rcBox.X + rcBox.Width \ 2, rcBox.Y + rcBox.Height \ 2, 0)
        For Each strName As String In New String() {"OnMouseDown", "OnMouseUp"}
            ' OnMouseDown and OnMouseUp are protected on Control, so they are invoked by
            ' reflection, down before up, as a real click arrives.
            GetType(Control).GetMethod(strName, Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance).Invoke(ctlItems, New Object() {e})
        Next
    End Sub

    ''' <summary>Answering answers one button text: the closing OK box is answered here.</summary>
    Private Shared Sub ClickCleanUp(ByVal f As frmPrivacyProtector, ByVal strAnswer As String)
        ' Polls every 50 ms while the click runs; each visible message box whose text is already
        ' recorded in Shown gets its OK pressed, which closes the final notice that Answering's
        ' one answer does not cover.
        Dim t As New Timer With {.Interval = 50}
        AddHandler t.Tick, Sub()
                               For Each box As Form In Application.OpenForms.Cast(Of Form).ToList
                                   If box.GetType.Name <> "MessageBoxForm" OrElse Not box.Visible OrElse Not Shown.Contains(Field(Of String)(box, "msgbox_text")) Then Continue For
                                   For Each b As Button In box.Controls.OfType(Of Button)
                                       If b.Text = "OK" Then b.PerformClick()
                                   Next
                               Next
                           End Sub
        t.Start()
        Try
            Answering(strAnswer, Sub() f.btnClean.PerformClick())
        Finally
            ' Disposed in Finally so the timer cannot fire into a later test even when the click
            ' throws.
            t.Dispose()
        End Try
    End Sub

    Private Shared Function Status(ByVal f As frmPrivacyProtector, ByVal strText As String) As String
        Dim ObjRow As TreeListViewItem = Row(f, strText)
        ' The status sits in the second column; a row holding only its label gives "" instead of
        ' throwing.
        Return If(ObjRow.SubItems.Count > 1, ObjRow.SubItems(1).Text, "")
    End Function

    <Fact>
    Public Sub ChecksSurviveClosingAndReopening()
        Dim f As frmPrivacyProtector = OpenUnchecked()
        ' A whole group and one entry of another group are checked, so the reopened window must
        ' restore both a group check and a single-entry check.
        ClickCheckBox(f, "Software Traces")
        ClickCheckBox(f, "Delete Typed Urls History")
        f.Close()

        f = Open()
        For Each eachGroup As TreeListViewItem In f.TreeListView1.Items
            Dim blnSoftware As Boolean = eachGroup.Text = "Software Traces"
            Assert.Equal(blnSoftware, eachGroup.Checked)
            For Each eachEntry As TreeListViewItem In eachGroup.Items
                Assert.Equal(blnSoftware Or eachEntry.Text = "Delete Typed Urls History", eachEntry.Checked)
            Next
        Next
        ' Cast to ListView to count the shown rows: 27 is the fully expanded list, as
        ' SelectAllAndExpandAll shows.
        Assert.Equal(27, CType(f.TreeListView1, ListView).Items.Count)
        Assert.Equal(New String() {"Unselect All", "Collapse All", "True"}, New String() {f.btnSelectAll.Text, f.btnExpandAll.Text, CStr(f.btnClean.Enabled)})
    End Sub

    <Fact>
    Public Sub CleanUpClearsCheckedEntriesAndKeepsUnchecked()
        WriteTestValue("Software\Microsoft\Internet Explorer\TypedURLs", "url1")
        WriteTestValue(strExplorer & "RunMRU", "a")
        Dim f As frmPrivacyProtector = OpenUnchecked()
        ClickCheckBox(f, "Delete Typed Urls History")

        ' Answering No must leave the value in place and the status empty; only the question has
        ' been shown.
        ClickCleanUp(f, "No")
        Assert.Equal(New String() {"Are you sure to delete the privacy?"}, Shown.ToArray)
        Assert.True(HasTestValue("Software\Microsoft\Internet Explorer\TypedURLs", "url1"))
        Assert.Equal("", Status(f, "Delete Typed Urls History"))

        ClickCleanUp(f, "Yes")
        ' Distinct merges the question asked by both clean-ups, leaving the question and the final
        ' notice.
        Assert.Equal(New String() {"Are you sure to delete the privacy?", "The selected items have been deleted!"}, Shown.Distinct.ToArray)
        Assert.False(HasTestValue("Software\Microsoft\Internet Explorer\TypedURLs", "url1"))
        ' The RunMRU value belongs to an unchecked entry, so it must survive.
        Assert.True(HasTestValue(strExplorer & "RunMRU", "a"))
        Assert.Equal("Finished", Status(f, "Delete Typed Urls History"))
    End Sub

    <Fact>
    Public Sub CleanUpEmptiesClipboardAndGoesOnPastTheRecycleBin()
        ' Text is put on the clipboard first, so ContainsText turning False shows Empty Clipboard
        ' ran.
        Clipboard.SetText(strTestValue)
        Dim f As frmPrivacyProtector = OpenUnchecked()
        ClickCheckBox(f, "Empty Recycle Bin")
        ClickCheckBox(f, "Empty Clipboard")
        ClickCleanUp(f, "Yes")
        Assert.False(Clipboard.ContainsText)
        ' Both entries must reach Finished, so the recycle bin step does not stop the entry
        ' checked with it.
        Assert.Equal("Finished", Status(f, "Empty Recycle Bin"))
        Assert.Equal("Finished", Status(f, "Empty Clipboard"))
    End Sub

    <Fact>
    Public Sub SelectAllAndExpandAll()
        Dim f As frmPrivacyProtector = OpenUnchecked()
        ' Seen as a ListView the control counts only shown rows; TreeListView1.CheckedItems counts
        ' checked rows.
        Dim lvRows As ListView = f.TreeListView1
        f.btnSelectAll.PerformClick()
        Assert.Equal(27, f.TreeListView1.CheckedItems.Length)
        Assert.True(f.btnClean.Enabled)

        ' Collapsing leaves the 4 group rows of the 27 and flips the button to Expand All.
        f.btnExpandAll.PerformClick()
        Assert.Equal(4, lvRows.Items.Count)
        Assert.Equal("Expand All", f.btnExpandAll.Text)
        f.btnExpandAll.PerformClick()
        Assert.Equal(27, lvRows.Items.Count)
        ' Collapses once more, so the following assertions show that Unselect All expands the list
        ' again and resets this button to Collapse All.
        f.btnExpandAll.PerformClick()

        Assert.Equal("UnSelect All", f.btnSelectAll.Text)
        f.btnSelectAll.PerformClick()
        Assert.Equal(27, lvRows.Items.Count)
        Assert.Equal("Collapse All", f.btnExpandAll.Text)
        Assert.Empty(f.TreeListView1.CheckedItems)
        Assert.False(f.btnClean.Enabled)
        Assert.Equal("Select All", f.btnSelectAll.Text)
    End Sub

    <Fact>
    Public Sub HistoryViewerStartsTheProgramBesideThisOne()
        Dim strMarker As String = Path.Combine(Path.GetTempPath, strTestValue & ".marker")
        Dim strViewer As String = Path.Combine(Application.StartupPath, "HistoryViewer.exe")
        ' A shell script takes the viewer's place beside the program; with chmod below, this test
        ' needs a system that runs sh scripts.
        File.WriteAllText(strViewer, "#!/bin/sh" & vbLf & "touch '" & strMarker & "'" & vbLf)
        Try
            Process.Start("chmod", "+x """ & strViewer & """").WaitForExit()
            Open().btnHistoryViewer.PerformClick()
            ' Polls for the marker, with a limit of 10, since the started process runs apart from
            ' the test.
            WaitFor(Function() File.Exists(strMarker), 10)
        Finally
            ' Both files are removed even when the wait fails.
            File.Delete(strViewer)
            File.Delete(strMarker)
        End Try
    End Sub

    ''' <summary>
    ''' Select All: each entry clears the values of its keys and their subkeys, Regedit keeps all but
    ''' LastKey, group rows get no status, and an empty folder path never means the working folder.
    ''' </summary>
    <Fact>
    Public Sub CleanUpOfEveryEntryClearsItsPlacesOnly()
        ' One key per place the entries cover; paths such as OpenSaveMRU\txt and Streams\0 sit
        ' below an entry's key, showing that subkeys' values are cleared too.
        Dim arrCleared() As String = {
            strExplorer & "ComDlg32\OpenSaveMRU\txt", strExplorer & "ComDlg32\LastVisitedMRU",
            strExplorer & "TrayNotify",
            strExplorer & "Streams\0", strExplorer & "RecentDocs\.txt", strExplorer & "RunMRU",
            "Software\Microsoft\Search Assistant\ACMru\5603", strExplorer & "Doc Find Spec MRU",
            strExplorer & "UserAssist\{75048700-EF1F-11D0-9888-006097DEACF9}\Count",
            "Software\Microsoft\Internet Explorer\TypedURLs", strExplorer & "MenuOrder\Favorites",
            strExplorer & "Map Network Drive MRU", "Software\Microsoft\MediaPlayer\Player\RecentFileList",
            "Software\Microsoft\MediaPlayer\Player\RecentURLList", "Software\WinRAR\ArcHistory",
            "Software\WinRAR\DialogEditHistory\ExtrPath", "Software\Microsoft\Windows\CurrentVersion\Applets\Paint\Recent File List",
            "Software\Google\NavClient\1.1\History", "Software\Microsoft\Office\11.0\Excel\Recent Files",
            "Software\Microsoft\Office\12.0\Word\File MRU"}
        For Each strKey As String In arrCleared
            WriteTestValue(strKey, strTestValue)
        Next
        WriteTestValue(strRegedit, "LastKey")
        WriteTestValue(strRegedit, "View")
        ' A bare file name lands in the working folder; it must still exist afterwards, showing
        ' that an empty folder path never means the working folder.
        Dim strFile As String = strTestValue & ".tmp"
        File.WriteAllText(strFile, "")
        Try
            Dim f As frmPrivacyProtector = OpenUnchecked()
            f.btnSelectAll.PerformClick()
            ClickCleanUp(f, "Yes")

            For Each strKey As String In arrCleared
                ' The key is passed as the message, so a failure names the key that kept its
                ' value.
                Assert.False(HasTestValue(strKey, strTestValue), strKey)
            Next
            Assert.False(HasTestValue(strRegedit, "LastKey"))
            Assert.True(HasTestValue(strRegedit, "View"))
            Assert.True(File.Exists(strFile))
            ' Group rows must stay without status while each entry below them reads Finished.
            For Each eachGroup As TreeListViewItem In f.TreeListView1.Items
                Assert.Equal("", Status(f, eachGroup.Text))
                For Each eachEntry As TreeListViewItem In eachGroup.Items
                    Assert.Equal("Finished", Status(f, eachEntry.Text))
                Next
            Next
        Finally
            File.Delete(strFile)
        End Try
    End Sub
End Class
