Partial Class frmJunkCleanerOptions
    Inherits System.Windows.Forms.Form

    'Form overrides dispose to clean up the component list.
    Protected Overloads Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing Then
            If Not (components Is Nothing) Then
                components.Dispose()
            End If
        End If
        MyBase.Dispose(disposing)
    End Sub

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    Friend WithEvents grpFilter As System.Windows.Forms.GroupBox
    Friend WithEvents lstFilter As System.Windows.Forms.ListBox
    Friend WithEvents txtFilter As System.Windows.Forms.TextBox
    Friend WithEvents btnAddFilter As System.Windows.Forms.Button
    Friend WithEvents btnDelFilter As System.Windows.Forms.Button
    Friend WithEvents grpSkipFolder As System.Windows.Forms.GroupBox
    Friend WithEvents lstSkipFolder As System.Windows.Forms.ListBox
    Friend WithEvents txtSkipFolder As System.Windows.Forms.TextBox
    Friend WithEvents btnAddSkipFolder As System.Windows.Forms.Button
    Friend WithEvents btnDelSkipFolder As System.Windows.Forms.Button
    Friend WithEvents grpScan As System.Windows.Forms.GroupBox
    Friend WithEvents chkInvalidShortcut As System.Windows.Forms.CheckBox
    Friend WithEvents chk0Byte As System.Windows.Forms.CheckBox
    Friend WithEvents chkInvalidFolder As System.Windows.Forms.CheckBox
    Friend WithEvents chkEmptyFolder As System.Windows.Forms.CheckBox
    Friend WithEvents chkSkipSysFiles As System.Windows.Forms.CheckBox
    Friend WithEvents chkSkipReadOnly As System.Windows.Forms.CheckBox
    Friend WithEvents grpDelete As System.Windows.Forms.GroupBox
    Friend WithEvents rbDelete As System.Windows.Forms.RadioButton
    Friend WithEvents rbRecycle As System.Windows.Forms.RadioButton
    Friend WithEvents rbMove As System.Windows.Forms.RadioButton
    Friend WithEvents txtMoveTo As System.Windows.Forms.TextBox
    Friend WithEvents btnOK As System.Windows.Forms.Button
    Friend WithEvents btnCancel As System.Windows.Forms.Button
    <System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()
        Me.grpFilter = New System.Windows.Forms.GroupBox
        Me.lstFilter = New System.Windows.Forms.ListBox
        Me.txtFilter = New System.Windows.Forms.TextBox
        Me.btnAddFilter = New System.Windows.Forms.Button
        Me.btnDelFilter = New System.Windows.Forms.Button
        Me.grpSkipFolder = New System.Windows.Forms.GroupBox
        Me.lstSkipFolder = New System.Windows.Forms.ListBox
        Me.txtSkipFolder = New System.Windows.Forms.TextBox
        Me.btnAddSkipFolder = New System.Windows.Forms.Button
        Me.btnDelSkipFolder = New System.Windows.Forms.Button
        Me.grpScan = New System.Windows.Forms.GroupBox
        Me.chkInvalidShortcut = New System.Windows.Forms.CheckBox
        Me.chk0Byte = New System.Windows.Forms.CheckBox
        Me.chkInvalidFolder = New System.Windows.Forms.CheckBox
        Me.chkEmptyFolder = New System.Windows.Forms.CheckBox
        Me.chkSkipSysFiles = New System.Windows.Forms.CheckBox
        Me.chkSkipReadOnly = New System.Windows.Forms.CheckBox
        Me.grpDelete = New System.Windows.Forms.GroupBox
        Me.rbDelete = New System.Windows.Forms.RadioButton
        Me.rbRecycle = New System.Windows.Forms.RadioButton
        Me.rbMove = New System.Windows.Forms.RadioButton
        Me.txtMoveTo = New System.Windows.Forms.TextBox
        Me.btnOK = New System.Windows.Forms.Button
        Me.btnCancel = New System.Windows.Forms.Button
        Me.grpFilter.SuspendLayout()
        Me.grpSkipFolder.SuspendLayout()
        Me.grpScan.SuspendLayout()
        Me.grpDelete.SuspendLayout()
        Me.SuspendLayout()
        '
        'grpFilter
        '
        Me.grpFilter.Controls.AddRange(New System.Windows.Forms.Control() {Me.lstFilter, Me.txtFilter, Me.btnAddFilter, Me.btnDelFilter})
        Me.grpFilter.Location = New System.Drawing.Point(8, 8)
        Me.grpFilter.Name = "grpFilter"
        Me.grpFilter.Size = New System.Drawing.Size(216, 200)
        Me.grpFilter.TabIndex = 0
        Me.grpFilter.Text = "File filters (name.ext)"
        '
        'lstFilter
        '
        Me.lstFilter.Location = New System.Drawing.Point(8, 20)
        Me.lstFilter.Name = "lstFilter"
        Me.lstFilter.Size = New System.Drawing.Size(200, 108)
        Me.lstFilter.TabIndex = 0
        '
        'txtFilter
        '
        Me.txtFilter.Location = New System.Drawing.Point(8, 134)
        Me.txtFilter.Name = "txtFilter"
        Me.txtFilter.Size = New System.Drawing.Size(120, 20)
        Me.txtFilter.TabIndex = 1
        Me.txtFilter.Text = ""
        '
        'btnAddFilter
        '
        Me.btnAddFilter.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.btnAddFilter.Location = New System.Drawing.Point(134, 133)
        Me.btnAddFilter.Name = "btnAddFilter"
        Me.btnAddFilter.Size = New System.Drawing.Size(74, 23)
        Me.btnAddFilter.TabIndex = 2
        Me.btnAddFilter.Text = "Add"
        '
        'btnDelFilter
        '
        Me.btnDelFilter.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.btnDelFilter.Location = New System.Drawing.Point(134, 162)
        Me.btnDelFilter.Name = "btnDelFilter"
        Me.btnDelFilter.Size = New System.Drawing.Size(74, 23)
        Me.btnDelFilter.TabIndex = 3
        Me.btnDelFilter.Text = "Remove"
        '
        'grpSkipFolder
        '
        Me.grpSkipFolder.Controls.AddRange(New System.Windows.Forms.Control() {Me.lstSkipFolder, Me.txtSkipFolder, Me.btnAddSkipFolder, Me.btnDelSkipFolder})
        Me.grpSkipFolder.Location = New System.Drawing.Point(232, 8)
        Me.grpSkipFolder.Name = "grpSkipFolder"
        Me.grpSkipFolder.Size = New System.Drawing.Size(216, 200)
        Me.grpSkipFolder.TabIndex = 1
        Me.grpSkipFolder.Text = "Skip folders"
        '
        'lstSkipFolder
        '
        Me.lstSkipFolder.Location = New System.Drawing.Point(8, 20)
        Me.lstSkipFolder.Name = "lstSkipFolder"
        Me.lstSkipFolder.Size = New System.Drawing.Size(200, 108)
        Me.lstSkipFolder.TabIndex = 0
        Me.lstSkipFolder.HorizontalScrollbar = True
        '
        'txtSkipFolder
        '
        Me.txtSkipFolder.Location = New System.Drawing.Point(8, 134)
        Me.txtSkipFolder.Name = "txtSkipFolder"
        Me.txtSkipFolder.Size = New System.Drawing.Size(120, 20)
        Me.txtSkipFolder.TabIndex = 1
        Me.txtSkipFolder.Text = ""
        '
        'btnAddSkipFolder
        '
        Me.btnAddSkipFolder.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.btnAddSkipFolder.Location = New System.Drawing.Point(134, 133)
        Me.btnAddSkipFolder.Name = "btnAddSkipFolder"
        Me.btnAddSkipFolder.Size = New System.Drawing.Size(74, 23)
        Me.btnAddSkipFolder.TabIndex = 2
        Me.btnAddSkipFolder.Text = "Add"
        '
        'btnDelSkipFolder
        '
        Me.btnDelSkipFolder.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.btnDelSkipFolder.Location = New System.Drawing.Point(134, 162)
        Me.btnDelSkipFolder.Name = "btnDelSkipFolder"
        Me.btnDelSkipFolder.Size = New System.Drawing.Size(74, 23)
        Me.btnDelSkipFolder.TabIndex = 3
        Me.btnDelSkipFolder.Text = "Remove"
        '
        'grpScan
        '
        Me.grpScan.Controls.AddRange(New System.Windows.Forms.Control() {Me.chkInvalidShortcut, Me.chk0Byte, Me.chkInvalidFolder, Me.chkEmptyFolder, Me.chkSkipSysFiles, Me.chkSkipReadOnly})
        Me.grpScan.Location = New System.Drawing.Point(8, 214)
        Me.grpScan.Name = "grpScan"
        Me.grpScan.Size = New System.Drawing.Size(216, 164)
        Me.grpScan.TabIndex = 2
        Me.grpScan.Text = "Scan for"
        '
        'chkInvalidShortcut
        '
        Me.chkInvalidShortcut.Location = New System.Drawing.Point(10, 20)
        Me.chkInvalidShortcut.Name = "chkInvalidShortcut"
        Me.chkInvalidShortcut.Size = New System.Drawing.Size(200, 20)
        Me.chkInvalidShortcut.TabIndex = 0
        Me.chkInvalidShortcut.Text = "Invalid shortcuts"
        '
        'chk0Byte
        '
        Me.chk0Byte.Location = New System.Drawing.Point(10, 42)
        Me.chk0Byte.Name = "chk0Byte"
        Me.chk0Byte.Size = New System.Drawing.Size(200, 20)
        Me.chk0Byte.TabIndex = 1
        Me.chk0Byte.Text = "Zero-byte files"
        '
        'chkInvalidFolder
        '
        Me.chkInvalidFolder.Location = New System.Drawing.Point(10, 64)
        Me.chkInvalidFolder.Name = "chkInvalidFolder"
        Me.chkInvalidFolder.Size = New System.Drawing.Size(200, 20)
        Me.chkInvalidFolder.TabIndex = 2
        Me.chkInvalidFolder.Text = "Invalid folders (~*)"
        '
        'chkEmptyFolder
        '
        Me.chkEmptyFolder.Location = New System.Drawing.Point(10, 86)
        Me.chkEmptyFolder.Name = "chkEmptyFolder"
        Me.chkEmptyFolder.Size = New System.Drawing.Size(200, 20)
        Me.chkEmptyFolder.TabIndex = 3
        Me.chkEmptyFolder.Text = "Empty folders"
        '
        'chkSkipSysFiles
        '
        Me.chkSkipSysFiles.Location = New System.Drawing.Point(10, 112)
        Me.chkSkipSysFiles.Name = "chkSkipSysFiles"
        Me.chkSkipSysFiles.Size = New System.Drawing.Size(200, 20)
        Me.chkSkipSysFiles.TabIndex = 4
        Me.chkSkipSysFiles.Text = "Skip system files"
        '
        'chkSkipReadOnly
        '
        Me.chkSkipReadOnly.Location = New System.Drawing.Point(10, 134)
        Me.chkSkipReadOnly.Name = "chkSkipReadOnly"
        Me.chkSkipReadOnly.Size = New System.Drawing.Size(200, 20)
        Me.chkSkipReadOnly.TabIndex = 5
        Me.chkSkipReadOnly.Text = "Skip read-only files"
        '
        'grpDelete
        '
        Me.grpDelete.Controls.AddRange(New System.Windows.Forms.Control() {Me.rbDelete, Me.rbRecycle, Me.rbMove, Me.txtMoveTo})
        Me.grpDelete.Location = New System.Drawing.Point(232, 214)
        Me.grpDelete.Name = "grpDelete"
        Me.grpDelete.Size = New System.Drawing.Size(216, 164)
        Me.grpDelete.TabIndex = 3
        Me.grpDelete.Text = "Deleted files"
        '
        'rbDelete
        '
        Me.rbDelete.Location = New System.Drawing.Point(10, 20)
        Me.rbDelete.Name = "rbDelete"
        Me.rbDelete.Size = New System.Drawing.Size(200, 20)
        Me.rbDelete.TabIndex = 0
        Me.rbDelete.Text = "Delete"
        '
        'rbRecycle
        '
        Me.rbRecycle.Location = New System.Drawing.Point(10, 44)
        Me.rbRecycle.Name = "rbRecycle"
        Me.rbRecycle.Size = New System.Drawing.Size(200, 20)
        Me.rbRecycle.TabIndex = 1
        Me.rbRecycle.Text = "Move to Recycle Bin"
        '
        'rbMove
        '
        Me.rbMove.Location = New System.Drawing.Point(10, 68)
        Me.rbMove.Name = "rbMove"
        Me.rbMove.Size = New System.Drawing.Size(200, 20)
        Me.rbMove.TabIndex = 2
        Me.rbMove.Text = "Move to folder:"
        '
        'txtMoveTo
        '
        Me.txtMoveTo.Location = New System.Drawing.Point(10, 94)
        Me.txtMoveTo.Name = "txtMoveTo"
        Me.txtMoveTo.Size = New System.Drawing.Size(198, 20)
        Me.txtMoveTo.TabIndex = 3
        Me.txtMoveTo.Text = ""
        '
        'btnOK
        '
        Me.btnOK.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.btnOK.Location = New System.Drawing.Point(292, 388)
        Me.btnOK.Name = "btnOK"
        Me.btnOK.Size = New System.Drawing.Size(75, 23)
        Me.btnOK.TabIndex = 4
        Me.btnOK.Text = "OK"
        '
        'btnCancel
        '
        Me.btnCancel.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.btnCancel.Location = New System.Drawing.Point(373, 388)
        Me.btnCancel.Name = "btnCancel"
        Me.btnCancel.Size = New System.Drawing.Size(75, 23)
        Me.btnCancel.TabIndex = 5
        Me.btnCancel.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.btnCancel.Text = "Cancel"
        '
        'frmJunkCleanerOptions
        '
        Me.AcceptButton = Me.btnOK
        Me.AutoScaleBaseSize = New System.Drawing.Size(6, 14)
        Me.CancelButton = Me.btnCancel
        Me.ClientSize = New System.Drawing.Size(456, 420)
        Me.Controls.AddRange(New System.Windows.Forms.Control() {Me.grpFilter, Me.grpSkipFolder, Me.grpScan, Me.grpDelete, Me.btnOK, Me.btnCancel})
        Me.Font = New System.Drawing.Font("Arial", 11.5!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Pixel, CType(0, Byte))
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "frmJunkCleanerOptions"
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = "Junk Cleaner Options"
        Me.grpFilter.ResumeLayout(False)
        Me.grpSkipFolder.ResumeLayout(False)
        Me.grpScan.ResumeLayout(False)
        Me.grpDelete.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub

End Class
