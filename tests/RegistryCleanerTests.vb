Imports System.IO
Imports System.Linq
Imports Microsoft.Win32
Imports AdvancedSystemCleaner

''' <summary>Drives frmRegistryCleaner on entries planted under ZZ names; Dispose undoes each Plant.</summary>
Public Class RegistryCleanerTests
    Implements IDisposable
    ''' <summary>
    ''' Test key used in several hives; its name and the ZZ value names keep it apart from real
    ''' entries.
    ''' </summary>
    Const K As String = "Software\ZZRegCleanerTest"
    ''' <summary>
    ''' CV is the shared Windows prefix; U is an uninstall entry named after the test.
    ''' </summary>
    Const CV As String = "Software\Microsoft\Windows\CurrentVersion\", U As String = CV & "Uninstall\ZZRegCleanerTest"
    ''' <summary>
    ''' Flags for reaching non-public instance members by reflection.
    ''' </summary>
    Const NP As Reflection.BindingFlags = Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance
    Private ReadOnly HKCU As RegistryKey = Registry.CurrentUser, HKLM As RegistryKey = Registry.LocalMachine, HKCR As RegistryKey = Registry.ClassesRoot
    ''' <summary>
    ''' Filled by Plant; Dispose runs the actions newest first, so values are restored before their
    ''' keys are checked for deletion.
    ''' </summary>
    Private ReadOnly Undo As New List(Of Action)
    ''' <summary>
    ''' A fresh folder for each test instance, deleted with its contents in Dispose.
    ''' </summary>
    Private ReadOnly Dir As String = Path.Combine(Path.GetTempPath(), "zzrc" & Guid.NewGuid.ToString("N"))
    ''' <summary>
    ''' Here is created in New and Gone never is, giving one valid and one invalid path.
    ''' </summary>
    Private ReadOnly Here As String = Path.Combine(Dir, "here.exe"), Gone As String = Path.Combine(Dir, "gone.exe")
    Private f As frmRegistryCleaner

    Public Sub New()
        ' A scan that touches the form's controls from its own thread then throws.
        Control.CheckForIllegalCrossThreadCalls = True
        Directory.CreateDirectory(Dir)
        File.WriteAllText(Here, "")
    End Sub

    Public Sub Dispose() Implements IDisposable.Dispose
        If f IsNot Nothing Then f.Close()
        ' Turned off again so the cross-thread check set in New does not reach other test classes.
        Control.CheckForIllegalCrossThreadCalls = False
        ' Newest first: the value restore runs, then new keys from deepest to top, because
        ' DeleteSubKey fails on a key that still has subkeys.
        For i As Integer = Undo.Count - 1 To 0 Step -1
            Undo(i)()
        Next
        Directory.Delete(Dir, True)
    End Sub

    Private Sub Plant(ByVal hive As RegistryKey, ByVal key As String, ByVal name As String, ByVal value As Object)
        ' For "A\B" it checks "A" and then "A\B"; each missing one gets an undo action that
        ' removes it later.
        Dim parts() As String = key.Split("\"c)
        For i As Integer = 1 To parts.Length
            Dim sk As String = String.Join("\", parts, 0, i)
            ' A key made here goes again, unless something else is in it by then.
            If hive.OpenSubKey(sk) Is Nothing Then Undo.Add(Sub() If hive.OpenSubKey(sk)?.ValueCount = 0 Then Try : hive.DeleteSubKey(sk) : Catch : End Try)
        Next
        Using rk As RegistryKey = hive.CreateSubKey(key)
            ' Read before writing, so undo restores the earlier value or, when there was none,
            ' deletes it.
            Dim old As Object = rk.GetValue(name)
            Undo.Add(Sub()
                         Using k2 As RegistryKey = hive.OpenSubKey(key, True)
                             If k2 Is Nothing Then Return
                             ' DeleteValue with False tolerates a value the cleaner has already
                             ' deleted.
                             If old Is Nothing Then k2.DeleteValue(name, False) Else k2.SetValue(name, old)
                         End Using
                     End Sub)
            rk.SetValue(name, value)
        End Using
    End Sub

    ''' <summary>Opens the form with only the given scan items checked.</summary>
    Private Sub Open(ByVal items() As Integer)
        f = New frmRegistryCleaner
        f.Show()
        For i As Integer = 0 To 9
            ' Sets each of the first ten checklist items, so only the listed numbers are on.
            f.clbSelectedItem.SetItemChecked(i, items.Contains(i))
        Next
    End Sub

    Private Sub Scan(ByVal ParamArray items() As Integer)
        Open(items)
        f.btnStart.PerformClick()
        ' Polls with a limit of 60 until the status bar starts with Completed.
        WaitFor(Function() f.StatusBar1.Text.StartsWith("Completed"), 60)
    End Sub

    ''' <summary>The row for a key (and value), or Nothing. Mono gives key names in lower case.</summary>
    Private Function Row(ByVal key As String, Optional ByVal name As String = "") As ListViewItem
        ' The key in column 1 is compared case-insensitively and the value name in column 2
        ' exactly; a name of "" finds the row for a whole key.
        Return f.livScanResult.Items.Cast(Of ListViewItem).FirstOrDefault(Function(r) r.SubItems(1).Text.ToLower = key.ToLower AndAlso r.SubItems(2).Text = name)
    End Function

    Private Function Listed(ByVal ParamArray rows() As String) As Boolean()
        ' Each string is "key|name" or a bare key: "K|Gone" gives key K and name Gone, while "U"
        ' passes Nothing, which VB's string = treats as "", matching the whole-key row.
        Return rows.Select(Function(r) Row(r.Split("|"c)(0), r.Split("|"c).Skip(1).FirstOrDefault) IsNot Nothing).ToArray
    End Function

    <Fact>
    Public Sub StartListsInvalidEntriesAndDeleteRemovesCheckedOnes()
        Plant(HKCU, K, "Gone", Gone)
        Plant(HKCU, K, "Here", Here)
        Plant(HKLM, U, "UninstallString", Gone)
        Scan(0, 1)
        Dim r As ListViewItem = Row(K, "Gone")
        ' Columns run hive, key, value name, data, reason.
        Assert.Equal({"HKEY_CURRENT_USER", Gone, "Invalid file or path"}, {r.Text, r.SubItems(3).Text, r.SubItems(4).Text})
        Assert.Null(Row(K, "Here"))
        Assert.Equal("Completed. Found " & f.livScanResult.Items.Count & " invalid keys!", f.StatusBar1.Text)
        r.Checked = True
        Row(U).Checked = True
        ' With No to the one question the delete still runs: the checked value goes, Here stays
        ' and the whole uninstall key is removed.
        Answering("No", Sub() f.btnDelete.PerformClick())
        Assert.Equal(1, Shown.Count)
        Assert.Equal({Nothing, Here}, {HKCU.OpenSubKey(K).GetValue("Gone"), HKCU.OpenSubKey(K).GetValue("Here")})
        Assert.Null(HKLM.OpenSubKey(U))
        ' Deleted rows leave the list.
        Assert.Equal({False, False}, Listed(K & "|Gone", U))
    End Sub

    <Fact>
    Public Sub StopAbortsTheScan()
        ' Every value is invalid, so the rows come one after another.
        For i As Integer = 1 To 100
            For j As Integer = 1 To 10
                ' 100 keys of 10 values give 1000 invalid rows.
                Plant(HKCU, K & "\k" & i, "v" & j, Gone)
            Next
        Next
        Plant(HKLM, U, "UninstallString", Gone)
        Open({0, 1})
        ' Stopped twice, a while after its first row: nothing of a stopped scan comes after, and far
        ' fewer rows than the full scan's 1000 are listed.
        For Each round As Integer In {1, 2}
            f.btnStart.PerformClick()
            ' StopWhenUnderWay presses Stop once the first row has appeared.
            StopWhenUnderWay(f, Function() f.livScanResult.Items.Count > 0, f.btnStop)
            Assert.Equal("Aborted. Found " & f.livScanResult.Items.Count & " invalid keys!", f.StatusBar1.Text)
            Assert.InRange(f.livScanResult.Items.Count, 1, 500)
            ' The uninstall entry of the second checked item is never listed, so stopping also
            ' skips that item; Start is enabled again for the next round.
            Assert.True(f.btnStart.Enabled And Row(U) Is Nothing)
        Next
    End Sub

    ' Needs MyClsListViewSet.UnOrChkAll from the Junk Cleaner.
    <Fact>
    Public Sub SelectAllChecksEveryRowAndUnSelectAllNone()
        Plant(HKCU, K, "Gone", Gone)
        Scan(0)
        ' The first click checks every row, the second unchecks them all.
        f.btnSelect.PerformClick()
        Assert.Equal(f.livScanResult.Items.Count, f.livScanResult.CheckedItems.Count)
        f.btnSelect.PerformClick()
        Assert.Empty(f.livScanResult.CheckedItems)
    End Sub

    ' Needs sortListView from the Junk Cleaner.
    <Fact>
    Public Sub ColumnClickSortsTheList()
        ' Planted out of order, so either sort direction differs from planting order.
        For Each n As String In {"ZZb", "ZZc", "ZZa", "ZZe", "ZZd"}
            Plant(HKCU, K, n, Gone)
        Next
        Scan(0)
        ' OnColumnClick is protected, so it is invoked by reflection for column 2, the value name.
        GetType(ListView).GetMethod("OnColumnClick", NP).Invoke(f.livScanResult, {New ColumnClickEventArgs(2)})
        ' Like "ZZ?" keeps only the planted names (ZZ plus one character), so other listed rows do
        ' not matter.
        Dim names As String = String.Join("", f.livScanResult.Items.Cast(Of ListViewItem).Select(Function(r) r.SubItems(2).Text).Where(Function(n) n Like "ZZ?"))
        ' Either direction passes, as one click may sort ascending or descending.
        Assert.Contains(names, {"ZZaZZbZZcZZdZZe", "ZZeZZdZZcZZbZZa"})
    End Sub

    ''' <summary>Runs the action, choosing the file in Dir in the dialog and answering OK.</summary>
    Private Sub PickFile(ByVal dialog As FileDialog, ByVal file As String, ByVal action As Action)
        Dim t As New Timer With {.Interval = 100}
        AddHandler t.Tick, Sub()
                               ' Polls for a visible form titled like the dialog; the timer stops
                               ' as soon as it is found, so the file is entered only once.
                               Dim d As Form = Application.OpenForms.Cast(Of Form).FirstOrDefault(Function(x) x.Text = dialog.Title AndAlso x.Visible)
                               If d Is Nothing Then Return
                               t.Stop()
                               ' Mono's dialog takes no file while its folder (~/Desktop for c:\) is missing.
                               Dim v As Object = GetType(FileDialog).GetField("mwfFileView", NP).GetValue(dialog)
                               ' Moves the dialog's inner file view to Dir through its
                               ' ChangeDirectory, reached by reflection.
                               v.GetType.GetMethod("ChangeDirectory", {GetType(Object), GetType(String), GetType(String)}).Invoke(v, {Nothing, Dir, Nothing})
                               Dim all As IEnumerable(Of Control) = d.Controls.Cast(Of Control)
                               ' The topmost combo box takes the file name.
                               all.Where(Function(c) c.GetType Is GetType(ComboBox)).OrderBy(Function(c) c.Top).First.Text = file
                               ' The accept button is found by its text without the & mnemonic,
                               ' Open or Save.
                               CType(all.First(Function(c) {"Open", "Save"}.Contains(c.Text.Replace("&", ""))), Button).PerformClick()
                           End Sub
        t.Start()
        ' Answering presses OK on the message the action shows after the dialog.
        Answering("OK", action)
        t.Dispose()
    End Sub

    <Fact>
    Public Sub BackupAndRestoreSayCannotAndRestoreOpensInStoredFolder()
        ' The stored BackupRegPath must become the restore dialog's starting folder, checked at
        ' the end.
        Plant(HKCU, MyClsRegConfig.KeyPath, "BackupRegPath", Dir)
        Open({})
        PickFile(f.sfdBackupReg, Gone & ".reg", Sub() f.btnBackupRegistry.PerformClick())
        Assert.Equal({"Cannot backup Registry!"}, Shown.ToArray)
        ' A failed backup leaves blnRegBackuped False.
        Assert.False(f.blnRegBackuped)
        PickFile(f.ofdResRegistry, Here, Sub() f.btnRestoreBackup.PerformClick())
        Assert.Equal({"Cannot restore Registry!"}, Shown.ToArray)
        Assert.Equal(Dir, f.ofdResRegistry.InitialDirectory)
    End Sub

    <Fact>
    Public Sub PathsAreJudgedExpandedWithoutQuotesAndArguments()
        Environment.SetEnvironmentVariable("ZZRC_DIR", Dir)
        ' Name and value pairs: Q, Env, Drive and NoDir point at missing places and must be
        ' listed; Arg, QArg, Icon, Folder and Rel point at Here, at Dir or at a bare name and must
        ' not.
        Dim v() As String = {"Q", """" & Gone & """ /x", "Env", "%ZZRC_DIR%/gone.exe", "Drive", "C:\ZZRC\a.exe", "NoDir", Dir & "/no/",
                             "Arg", Here & " /x -y", "QArg", """" & Here & """ ""%1""", "Icon", Here & ",0", "Folder", Dir, "Rel", "gone.exe"}
        ' Step 2 takes one name and value pair per pass.
        For i As Integer = 0 To v.Length - 1 Step 2
            Plant(HKCU, K, v(i), v(i + 1))
        Next
        ' A number is not a path and must never be listed.
        Plant(HKCU, K, "Num", 5)
        Scan(0)
        Assert.Equal({True, True, True, True, False, False, False, False, False, False}, Listed({"Q", "Env", "Drive", "NoDir", "Arg", "QArg", "Icon", "Folder", "Rel", "Num"}.Select(Function(n) K & "|" & n).ToArray))
    End Sub

    <Fact>
    Public Sub PathsAreReadInEachHiveAtAnyDepthAndDefaultDeletesAlone()
        ' A default value and a named value share a key two levels deep, to check that deleting
        ' one keeps the other.
        Plant(HKCU, K & "\Sub\Deeper", "", Gone)
        Plant(HKCU, K & "\Sub\Deeper", "Kept", Gone)
        Plant(HKLM, K, "Gone", Gone)
        Plant(Registry.Users, K, "Gone", Gone)
        Scan(0)
        ' Row finds the first match, the HKLM row; Last finds the HKEY_USERS row, so both hives
        ' are scanned.
        Assert.Equal({"HKEY_LOCAL_MACHINE", "HKEY_USERS"}, {Row(K, "Gone").Text, f.livScanResult.Items.Cast(Of ListViewItem).Last(Function(r) r.SubItems(2).Text = "Gone").Text})
        ' The default value is listed under the name (Default).
        Row(K & "\Sub\Deeper", "(Default)").Checked = True
        Answering("No", Sub() f.btnDelete.PerformClick())
        ' Deleting the default row removes only the "" value; Kept stays.
        Assert.Equal({Nothing, Gone}, {HKCU.OpenSubKey(K & "\Sub\Deeper").GetValue(""), HKCU.OpenSubKey(K & "\Sub\Deeper").GetValue("Kept")})
    End Sub

    <Fact>
    Public Sub ExtensionsNeedTheirClassAndClassesTheirOpenProgram()
        ' Class ZZRegCleanerTest.None does not exist, so .zzrcgone is listed and .zzrchere, whose
        ' class exists, is not.
        Plant(HKCR, ".zzrcgone", "", "ZZRegCleanerTest.None")
        Plant(HKCR, ".zzrchere", "", "ZZRegCleanerTest.Here")
        Plant(HKCR, "ZZRegCleanerTest.Here\shell\open\command", "", """" & Here & """ ""%1""")
        ' Only the class whose open command names a missing file is listed.
        Plant(HKCR, "ZZRegCleanerTest.Gone\shell\open\command", "", Gone & " %1")
        Scan(2)
        Assert.Equal({True, False, False, True}, Listed(".zzrcgone", ".zzrchere", "ZZRegCleanerTest.Here", "ZZRegCleanerTest.Gone"))
    End Sub

    <Fact>
    Public Sub TypeLibVersionsAndCLSIDsAreListedWhenTheirFileIsGone()
        ' Brace-wrapped test name standing in the GUID position of the TypeLib and CLSID paths.
        Const G As String = "{ZZRegCleanerTest}"
        Plant(HKCR, "TypeLib\" & G & "\1.0\0\win32", "", Gone)
        ' The path is Here with a trailing \2; this version must not be listed, so that suffix
        ' does not make it invalid.
        Plant(HKCR, "TypeLib\" & G & "\2.0\0\win32", "", Here & "\2")
        Plant(HKCR, "CLSID\" & G & "1\InprocServer32", "", Here)
        ' CLSID 1 has one valid and one missing server; one missing file lists the whole CLSID.
        Plant(HKCR, "CLSID\" & G & "1\LocalServer32", "", """" & Gone & """ /automation")
        Plant(HKCR, "CLSID\" & G & "2\InprocServer32", "", Here)
        ' A bare file name is not judged missing.
        Plant(HKCR, "CLSID\" & G & "3\InprocServer32", "", "zz.dll")
        Scan(3, 4)
        Assert.Equal({True, False, True, False, False}, Listed("TypeLib\" & G & "\1.0", "TypeLib\" & G & "\2.0", "CLSID\" & G & "1", "CLSID\" & G & "2", "CLSID\" & G & "3"))
    End Sub

    <Fact>
    Public Sub SharedDllsHelpFilesAndFontsAreListedWhenTheFileIsGone()
        Const H As String = "Software\Microsoft\Windows\Help", F As String = "Software\Microsoft\Windows NT\CurrentVersion\Fonts", D As String = CV & "SharedDLLs"
        ' SharedDLLs keeps the path in the value name, so Gone is listed and Here is not.
        Plant(HKLM, D, Gone, 1)
        Plant(HKLM, D, Here, 1)
        ' Help entries name a file with its folder as data: zzgone.hlp is missing from Dir,
        ' here.exe is in it.
        Plant(HKLM, H, "zzgone.hlp", Dir)
        Plant(HKLM, H, "here.exe", Dir)
        Plant(HKLM, F, "ZZ Gone", Gone)
        Plant(HKLM, F, "ZZ Here", Here)
        Scan(5, 7)
        Assert.Equal({True, False, True, False, True, False}, Listed(D & "|" & Gone, D & "|" & Here, H & "|zzgone.hlp", H & "|here.exe", F & "|ZZ Gone", F & "|ZZ Here"))
    End Sub

    <Fact>
    Public Sub StartMenuOrderIsListedWhereItsFolderIsGone()
        Const M As String = CV & "Explorer\MenuOrder\Start Menu\Programs\"
        ' Start Menu points at Dir, so the menu order keys are matched against folders under
        ' Dir\programs.
        Plant(HKCU, CV & "Explorer\Shell Folders", "Start Menu", Dir)
        Directory.CreateDirectory(Path.Combine(Dir, "programs", "zzhere")) ' as Mono gives the key names
        Plant(HKCU, M & "ZZHere", "Order", "x")
        Plant(HKCU, M & "ZZHere\ZZGone", "Order", "x")
        Plant(HKCU, M & "ZZGone", "Order", "x")
        Scan(6)
        ' ZZHere has its folder and stays; its missing child and the missing top folder are
        ' listed.
        Assert.Equal({False, True, True}, Listed(M & "ZZHere", M & "ZZHere\ZZGone", M & "ZZGone"))
    End Sub

    <Fact>
    Public Sub EverySchemeButTheCurrentOneIsUnnecessary()
        Dim keys() As String = {"Control Panel\Appearance", "Control Panel\Cursors"}
        For Each key As String In keys
            ' Appearance names its current scheme in Current, Cursors in the default value;
            ' EndsWith("s") picks Cursors.
            Plant(HKCU, key, If(key.EndsWith("s"), "", "Current"), "ZZRC A")
            Plant(HKCU, key & "\Schemes", "ZZRC A", New Byte() {1})
            Plant(HKCU, key & "\Schemes", "ZZRC B", New Byte() {1})
        Next
        Scan(8, 9)
        For Each key As String In keys
            ' Only the scheme that is not current is listed.
            Assert.Equal({False, True}, Listed(key & "\Schemes|ZZRC A", key & "\Schemes|ZZRC B"))
        Next
    End Sub
End Class
