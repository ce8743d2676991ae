''' <summary>
''' A Windows form that lists privacy-cleaning tasks under four group rows of a tree list and runs
''' the matching cleaning method of MyClsPrivacyProtector for each checked entry. The same
''' MyClsPrivacyProtector instance supplies each entry's saved check state on Load and receives it
''' back on Closed, keyed by the entry's display text. That text is also what the Clean handler
''' matches to pick a method, so it ties the tree, the saved state and the actions together. After
''' load, mouse-up and select-all, the Clean button's enabled state and the Select All caption are
''' recomputed from the checked rows.
''' </summary>
Public Class frmPrivacyProtector

    ''' <summary>
    ''' Loop variables shared by the handlers' For Each loops; whatever they hold after a loop is
    ''' only the last row visited.
    ''' </summary>
    Dim eachItem As System.Windows.Forms.TreeListViewItem
    Dim eachSubItem As System.Windows.Forms.TreeListViewItem

    ''' <summary>
    ''' One instance for the form's lifetime, so Closed writes check states to the same object that
    ''' Load read them from, and the Clean handler calls the cleaning methods on it too.
    ''' </summary>
    Private objMyClsPrivacyProtector As New MyClsPrivacyProtector

    Public Sub New()
        InitializeComponent()
        ' Closed is wired here by hand rather than with Handles, so frmPrivacyProtector_Closed
        ' runs when the form closes.
        AddHandler Me.Closed, AddressOf frmPrivacyProtector_Closed
    End Sub

    Private Sub frmPrivacyProtector_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Me.Load
        ' Must run before the loop below, which reads the rows AddItems creates.
        AddItems() 'call to fill the treemylistview
        Dim eachItemCheckState As Boolean = True
        For Each eachItem In TreeListView1.Items
            ' Reset per group: the And below makes a group checked only when every entry under it
            ' is, e.g. one unchecked entry of five leaves the group unchecked; a group with no
            ' entries stays True.
            eachItemCheckState = True
            For Each eachSubItem In eachItem.Items
                ' The key is the entry's display text, so changing a caption in AddItems changes
                ' which stored value it reads.
                eachSubItem.Checked = objMyClsPrivacyProtector.Item(eachSubItem.Text)
                eachItemCheckState = eachItemCheckState And eachSubItem.Checked
            Next
            eachItem.Checked = eachItemCheckState
        Next
        btnClean.Enabled = blnAnyChecked() '--- disable if no items checked
        If blnAnyChecked() = False Then
            btnSelectAll.Text = "Select All"
        Else
            btnSelectAll.Text = "Unselect All"
        End If
        ' ExpandAll and the caption are set together because btnExpandAll_Click decides what to do
        ' by comparing the caption text.
        TreeListView1.ExpandAll() '--- expand the treemylistview
        btnExpandAll.Text = "Collapse All"

    End Sub

    ''' <summary>
    ''' Builds four groups; the second argument of Items.Add is the image index, groups using 0 to 3
    ''' and entries 4 to 26 in order. Entry captions must match the Case labels in btnClean_Click
    ''' exactly, or checking that entry triggers no action.
    ''' </summary>
    Private Sub AddItems()
        ' Add items to the TreeListView1
        Dim parent As New System.Windows.Forms.TreeListViewItem("Windows History and Traces")
        parent.ImageIndex = 0
        TreeListView1.Items.Add(parent)

        parent.Items.Add("Delete Common Dialogs Open Save Recent History", 4)
        parent.Items.Add("Delete Common Dialogs History", 5)
        parent.Items.Add("Delete last key in Registry", 6)
        parent.Items.Add("Delete Customize Notifications History", 7)
        parent.Items.Add("Delete Windows Explorer Registry Streams", 8)
        parent.Items.Add("Empty Recycle Bin", 9)
        parent.Items.Add("Empty Clipboard", 10)

        parent = New System.Windows.Forms.TreeListViewItem("Start-Meun Traces")
        parent.ImageIndex = 1
        TreeListView1.Items.Add(parent)

        parent.Items.Add("Clear the Find File History", 11)
        parent.Items.Add("Clear the Recent Documents History", 12)
        parent.Items.Add("Clear the Start Menu Run History", 13)
        parent.Items.Add("Clear the program list in StartMenu you use most open", 14)
        parent.Items.Add("Clear Help and Support History", 15)

        parent = New System.Windows.Forms.TreeListViewItem("Software Traces")
        parent.ImageIndex = 2
        TreeListView1.Items.Add(parent)

        parent.Items.Add("Delete Google Find History", 16)
        parent.Items.Add("Delete Windows Media Player URLS", 17)
        parent.Items.Add("Delete WinRAR History", 18)
        parent.Items.Add("Delete Paint History", 19)
        parent.Items.Add("Delete Microsoft Office Recent History", 20)

        parent = New System.Windows.Forms.TreeListViewItem("Internet Related Traces")
        parent.ImageIndex = 3
        TreeListView1.Items.Add(parent)

        parent.Items.Add("Delete History Record of visit to a web sites by Internet Explorer", 21)
        parent.Items.Add("Delete Typed Urls History", 22)
        parent.Items.Add("Delete the Cookies to ensure most privacy", 23)
        parent.Items.Add("Delete the Temporary Cache files stored by Internet Explorer", 24)
        parent.Items.Add("Delete Map Network Drives Dialog Open Recent History", 25)
        parent.Items.Add("Delete visited URLs History in Favorites", 26)

    End Sub

    ''' <summary>
    ''' True when at least one row, group or entry, is checked.
    ''' </summary>
    Private Function blnAnyChecked() As Boolean
        If TreeListView1.CheckedItems.Length = 0 Then
            Return False
        Else
            Return True
        End If
    End Function

    ''' <summary>
    ''' Mouse-up follows a click on a check box, so this repeats Load's update of the Clean button
    ''' and the Select All caption.
    ''' </summary>
    Private Sub TreeListView1_MouseUp(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles TreeListView1.MouseUp
        btnClean.Enabled = blnAnyChecked() '--- disable if no items checked
        If blnAnyChecked() = False Then
            btnSelectAll.Text = "Select All"
        Else
            btnSelectAll.Text = "Unselect All"
        End If
    End Sub

    Private Sub btnClean_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnClean.Click
        ' Any answer but Yes leaves before anything is cleaned.
        If MessageBox.Show("Are you sure to delete the privacy?", "Confirm Delete", MessageBoxButtons.YesNo, MessageBoxIcon.Question) <> Windows.Forms.DialogResult.Yes Then Exit Sub

        Me.Cursor = Cursors.WaitCursor
        ' CheckedItems can include group rows; their text matches no Case below, so they run no
        ' action.
        For Each eachItem In TreeListView1.CheckedItems
            Dim parent As String
            ' Any exception here only skips adding the Cleaning status cell for this row; the
            ' cleaning below still runs.
            Try
                parent = eachItem.Parent.ToString
                eachItem.SubItems.Add("Cleaning")
            Catch
            End Try

            With objMyClsPrivacyProtector
                ' Dispatch is by display text; text matching no Case label falls through and does
                ' nothing.
                Select Case eachItem.Text
                    Case "Delete Common Dialogs Open Save Recent History"
                        .OpenSaveMRU()
                    Case "Delete Common Dialogs History"
                        .delCommonDialogs()
                    Case "Delete last key in Registry"
                        .RemoveLastKey()
                    Case "Delete Customize Notifications History"
                        .DelTrayNotify()
                    Case "Delete Windows Explorer Registry Streams"
                        .delExplorerRegistryStreams()
                    Case "Empty Clipboard"
                        .ClearClipboard()
                    Case "Empty Recycle Bin"
                        .CleanRecyle()
                    Case "Clear the Recent Documents History"
                        .RecentDoc()
                    Case "Clear the Start Menu Run History"
                        .RunMRU()
                    Case "Clear the Find File History"
                        .Search()
                    Case "Clear the program list in StartMenu you use most open"
                        .delSMOftenUseLNK()
                    Case "Delete Typed Urls History"
                        .TypeURLs()
                    Case "Delete the Cookies to ensure most privacy"
                        .DelCookies()
                    Case "Delete History Record of visit to a web sites by Internet Explorer"
                        .IEHistroy()
                    Case "Delete the Temporary Cache files stored by Internet Explorer"
                        .IECache()
                    Case "Delete visited URLs History in Favorites"
                        .delFavHistory()
                    Case "Delete Map Network Drives Dialog Open Recent History"
                        .MapNetworkDrive()
                    Case "Delete Windows Media Player URLS"
                        .MediaPlayer()
                    Case "Delete WinRAR History"
                        .WinRAR()
                    Case "Delete Paint History"
                        .Paint()
                    Case "Delete Google Find History"
                        .ClearGoogle()
                    Case "Delete Microsoft Office Recent History"
                        .ClearOffice()
                End Select
            End With
            Try
                ' SubItems(1) is the status cell added above; if it was never added, the index
                ' fails and is swallowed, leaving the row without a status.
                eachItem.SubItems(1).Text = "Finished"
            Catch
            End Try
        Next
        Me.Cursor = Cursors.Default

        ' Shown once the loop finishes, whichever rows were actually matched.
        MessageBox.Show("The selected items have been deleted!", "Finish", MessageBoxButtons.OK, MessageBoxIcon.Information)

    End Sub

    Private Sub btnHistoryViewer_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnHistoryViewer.Click
        Try
            ' Beside this program, whatever the working directory.
            System.Diagnostics.Process.Start(Application.StartupPath & "\HistoryViewer.exe")
        Catch
            ' Any failure to start the process, such as the file being absent, ends here with a
            ' message instead of an exception.
            MessageBox.Show("Cannot start History Viewer!", "Fail", MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try

    End Sub

    Private Sub btnExpandAll_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnExpandAll.Click
        ' The caption doubles as the expanded/collapsed state; ExpandAll in Load and
        ' btnSelectAll_Click sets it back to Collapse All to stay in step.
        If btnExpandAll.Text = "Collapse All" Then
            TreeListView1.CollapseAll()
            btnExpandAll.Text = "Expand All"
        Else
            TreeListView1.ExpandAll()
            btnExpandAll.Text = "Collapse All"
        End If
    End Sub

    Private Sub btnSelectAll_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnSelectAll.Click
        ' Expanding first lets the user see every entry whose check changes; the caption is
        ' matched at the end of this handler.
        TreeListView1.ExpandAll()
        ' Only the exact text Select All selects; both Unselect All and UnSelect All captions lead
        ' to the unselect branch.
        If btnSelectAll.Text = "Select All" Then
            ' Only entry rows are set here; group rows keep their own check state.
            For Each eachItem In TreeListView1.Items
                For Each eachSubItem In eachItem.Items
                    eachSubItem.Checked = True
                Next
            Next
            btnSelectAll.Text = "UnSelect All"
        Else
            For Each eachItem In TreeListView1.Items
                For Each eachSubItem In eachItem.Items
                    eachSubItem.Checked = False
                Next
            Next
            btnSelectAll.Text = "Select All"
        End If
        ' Recomputed after the checks change, using the same rule as Load and MouseUp.
        btnClean.Enabled = blnAnyChecked() '--- disable if no items checked
        btnExpandAll.Text = "Collapse All"
    End Sub

    Private Sub frmPrivacyProtector_Closed(ByVal sender As Object, ByVal e As EventArgs)
        ' Save each entry's check, so that Load shows it again next time.
        For Each eachItem In TreeListView1.Items
            For Each eachSubItem In eachItem.Items
                objMyClsPrivacyProtector.Item(eachSubItem.Text) = eachSubItem.Checked
            Next
        Next
    End Sub

End Class
