''' <summary>
''' What the Junk Cleaner's scans take, and where deleted files go. Config.ini beside the exe
''' keeps it: OK writes it there, and it is read back when the dialog is made and whenever it
''' closes without OK.
''' </summary>
Public Class frmJunkCleanerOptions

    Public Sub New()
        MyBase.New()

        'This call is required by the Windows Form Designer.
        InitializeComponent()

        'Add any initialization after the InitializeComponent() call
        ReadSet()
    End Sub

    Private strINI As String = Application.StartupPath & "\Config.ini"

    ''' <summary>
    ''' "Delete", "Recycle", or the folder to move the files to.
    ''' </summary>
    Public Function GetDelTypeAndDir() As String
        If rbDelete.Checked Then Return "Delete"
        If rbRecycle.Checked Then Return "Recycle"
        Return txtMoveTo.Text
    End Function

    ' Lists are kept in one value, their items joined by "|", which no file name holds.
    Private Sub ReadSet()
        With ObjMyClsAccessINI
            lstFilter.Items.Clear()
            lstFilter.Items.AddRange(.INIRead(strINI, "ScanSet", "File Filters").Split(New Char() {"|"c}, StringSplitOptions.RemoveEmptyEntries))
            lstSkipFolder.Items.Clear()
            lstSkipFolder.Items.AddRange(.INIRead(strINI, "ScanSet", "Skip Folders").Split(New Char() {"|"c}, StringSplitOptions.RemoveEmptyEntries))
            chkInvalidShortcut.Checked = ReadBool("ScanSet", "Invalid Shortcuts")
            chk0Byte.Checked = ReadBool("ScanSet", "Zero Byte Files")
            chkInvalidFolder.Checked = ReadBool("ScanSet", "Invalid Folders")
            chkEmptyFolder.Checked = ReadBool("ScanSet", "Empty Folders")
            chkSkipSysFiles.Checked = ReadBool("OtherSet", "Skip System attribute files")
            chkSkipReadOnly.Checked = ReadBool("OtherSet", "Skip Read Only attribute files")
            rbDelete.Checked = .INIRead(strINI, "DeleteSet", "Delete Type") = "Delete"
            rbMove.Checked = .INIRead(strINI, "DeleteSet", "Delete Type") = "Move"
            rbRecycle.Checked = Not rbDelete.Checked And Not rbMove.Checked
            txtMoveTo.Text = .INIRead(strINI, "DeleteSet", "Move To")
        End With
    End Sub

    ' A value that is missing or not True/False reads as False.
    Private Function ReadBool(ByVal Section As String, ByVal Key As String) As Boolean
        Try
            Return CType(ObjMyClsAccessINI.INIRead(strINI, Section, Key), Boolean)
        Catch
            Return False
        End Try
    End Function

    Private Sub btnOK_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnOK.Click
        Dim strFilters(lstFilter.Items.Count - 1), strSkipFolders(lstSkipFolder.Items.Count - 1) As String
        lstFilter.Items.CopyTo(strFilters, 0)
        lstSkipFolder.Items.CopyTo(strSkipFolders, 0)
        With ObjMyClsAccessINI
            .INIWrite(strINI, "ScanSet", "File Filters", Join(strFilters, "|"))
            .INIWrite(strINI, "ScanSet", "Skip Folders", Join(strSkipFolders, "|"))
            .INIWrite(strINI, "ScanSet", "Invalid Shortcuts", chkInvalidShortcut.Checked.ToString)
            .INIWrite(strINI, "ScanSet", "Zero Byte Files", chk0Byte.Checked.ToString)
            .INIWrite(strINI, "ScanSet", "Invalid Folders", chkInvalidFolder.Checked.ToString)
            .INIWrite(strINI, "ScanSet", "Empty Folders", chkEmptyFolder.Checked.ToString)
            .INIWrite(strINI, "OtherSet", "Skip System attribute files", chkSkipSysFiles.Checked.ToString)
            .INIWrite(strINI, "OtherSet", "Skip Read Only attribute files", chkSkipReadOnly.Checked.ToString)
            .INIWrite(strINI, "DeleteSet", "Delete Type", IIf(rbDelete.Checked, "Delete", IIf(rbMove.Checked, "Move", "Recycle")))
            .INIWrite(strINI, "DeleteSet", "Move To", txtMoveTo.Text)
        End With
        ' frmJunkCleaner reads these two from Config.ini only when it loads.
        blnSkipSysFiles = chkSkipSysFiles.Checked
        blnSkipReadOnly = chkSkipReadOnly.Checked
        DialogResult = DialogResult.OK
    End Sub

    Private Sub frmJunkCleanerOptions_Closed(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Closed
        If DialogResult <> DialogResult.OK Then ReadSet()
    End Sub

    Private Sub btnAddFilter_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnAddFilter.Click
        If txtFilter.Text.Trim <> "" Then lstFilter.Items.Add(txtFilter.Text.Trim)
        txtFilter.Text = ""
    End Sub

    Private Sub btnDelFilter_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnDelFilter.Click
        If lstFilter.SelectedIndex >= 0 Then lstFilter.Items.RemoveAt(lstFilter.SelectedIndex)
    End Sub

    Private Sub btnAddSkipFolder_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnAddSkipFolder.Click
        If txtSkipFolder.Text.Trim <> "" Then lstSkipFolder.Items.Add(txtSkipFolder.Text.Trim)
        txtSkipFolder.Text = ""
    End Sub

    Private Sub btnDelSkipFolder_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnDelSkipFolder.Click
        If lstSkipFolder.SelectedIndex >= 0 Then lstSkipFolder.Items.RemoveAt(lstSkipFolder.SelectedIndex)
    End Sub
End Class
