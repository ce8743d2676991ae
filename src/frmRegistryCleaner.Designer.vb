<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmRegistryCleaner
    Inherits System.Windows.Forms.Form

    'Form overrides dispose to clean up the component list.
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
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
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container
        Dim resources As System.Resources.ResourceManager = New System.Resources.ResourceManager(GetType(frmRegistryCleaner))
        Me.PictureBox1 = New System.Windows.Forms.PictureBox
        Me.clbSelectedItem = New System.Windows.Forms.CheckedListBox
        Me.livScanResult = New System.Windows.Forms.ListView
        Me.CHMainKeyName = New System.Windows.Forms.ColumnHeader
        Me.CHSubKeyName = New System.Windows.Forms.ColumnHeader
        Me.CHValueName = New System.Windows.Forms.ColumnHeader
        Me.CHValue = New System.Windows.Forms.ColumnHeader
        Me.CHExplain = New System.Windows.Forms.ColumnHeader
        Me.ILReg = New System.Windows.Forms.ImageList(Me.components)
        Me.ofdResRegistry = New System.Windows.Forms.OpenFileDialog
        Me.sfdBackupReg = New System.Windows.Forms.SaveFileDialog
        Me.btnStop = New System.Windows.Forms.Button
        Me.btnStart = New System.Windows.Forms.Button
        Me.btnDelete = New System.Windows.Forms.Button
        Me.btnSelect = New System.Windows.Forms.Button
        Me.btnRestoreBackup = New System.Windows.Forms.Button
        Me.btnBackupRegistry = New System.Windows.Forms.Button
        Me.StatusBar1 = New System.Windows.Forms.StatusBar
        Me.SuspendLayout()
        '
        'PictureBox1
        '
        Me.PictureBox1.Anchor = ((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right)
        Me.PictureBox1.Image = CType(resources.GetObject("PictureBox1.Image"), System.Drawing.Bitmap)
        Me.PictureBox1.Location = New System.Drawing.Point(24, 26)
        Me.PictureBox1.Name = "PictureBox1"
        Me.PictureBox1.Size = New System.Drawing.Size(48, 48)
        Me.PictureBox1.SizeMode = System.Windows.Forms.PictureBoxSizeMode.AutoSize
        Me.PictureBox1.TabIndex = 6
        Me.PictureBox1.TabStop = False
        '
        'clbSelectedItem
        '
        Me.clbSelectedItem.Anchor = ((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right)
        Me.clbSelectedItem.CheckOnClick = True
        Me.clbSelectedItem.ColumnWidth = 240
        Me.clbSelectedItem.Font = New System.Drawing.Font("Arial", 11.5!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Pixel, CType(0, Byte))
        Me.clbSelectedItem.Items.AddRange(New Object() {"Search invalid file and path values", "Search invalid uninstall", "Search invalid Class and file Type", "Search invalid TypeLib", "Search invalid CLSID", "Search invalid Dll file", "Search invalid message of startmenu", "Search invalid help and font", "Search unnecessary Window theme", "Search unnecessary mouse appearances"})
        Me.clbSelectedItem.Location = New System.Drawing.Point(91, 12)
        Me.clbSelectedItem.Name = "clbSelectedItem"
        Me.clbSelectedItem.Size = New System.Drawing.Size(387, 84)
        Me.clbSelectedItem.TabIndex = 8
        '
        'livScanResult
        '
        Me.livScanResult.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
                    Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.livScanResult.CheckBoxes = True
        Me.livScanResult.Columns.AddRange(New System.Windows.Forms.ColumnHeader() {Me.CHMainKeyName, Me.CHSubKeyName, Me.CHValueName, Me.CHValue, Me.CHExplain})
        Me.livScanResult.Font = New System.Drawing.Font("Arial", 11.5!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Pixel, CType(0, Byte))
        Me.livScanResult.FullRowSelect = True
        Me.livScanResult.GridLines = True
        Me.livScanResult.Location = New System.Drawing.Point(9, 104)
        Me.livScanResult.MultiSelect = False
        Me.livScanResult.Name = "livScanResult"
        Me.livScanResult.Size = New System.Drawing.Size(591, 292)
        Me.livScanResult.SmallImageList = Me.ILReg
        Me.livScanResult.TabIndex = 9
        Me.livScanResult.View = System.Windows.Forms.View.Details
        '
        'CHMainKeyName
        '
        Me.CHMainKeyName.Text = "MainKey"
        Me.CHMainKeyName.Width = 40
        '
        'CHSubKeyName
        '
        Me.CHSubKeyName.Text = "SubKey"
        Me.CHSubKeyName.Width = 160
        '
        'CHValueName
        '
        Me.CHValueName.Text = "ValueName"
        Me.CHValueName.Width = 130
        '
        'CHValue
        '
        Me.CHValue.Text = "Value"
        Me.CHValue.Width = 130
        '
        'CHExplain
        '
        Me.CHExplain.Text = "Description"
        Me.CHExplain.Width = 100
        '
        'ILReg
        '
        Me.ILReg.ColorDepth = System.Windows.Forms.ColorDepth.Depth32Bit
        Me.ILReg.ImageSize = New System.Drawing.Size(16, 16)
        Me.ILReg.ImageStream = CType(resources.GetObject("ILReg.ImageStream"), System.Windows.Forms.ImageListStreamer)
        Me.ILReg.TransparentColor = System.Drawing.Color.Transparent
        '
        'ofdResRegistry
        '
        '
        'sfdBackupReg
        '
        '
        'btnStop
        '
        Me.btnStop.Anchor = (System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right)
        Me.btnStop.BackColor = System.Drawing.SystemColors.Control
        Me.btnStop.Cursor = System.Windows.Forms.Cursors.Hand
        Me.btnStop.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.btnStop.Location = New System.Drawing.Point(493, 61)
        Me.btnStop.Name = "btnStop"
        Me.btnStop.Size = New System.Drawing.Size(103, 23)
        Me.btnStop.TabIndex = 40
        Me.btnStop.Text = "Stop"
        '
        'btnStart
        '
        Me.btnStart.Anchor = (System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right)
        Me.btnStart.BackColor = System.Drawing.SystemColors.Control
        Me.btnStart.Cursor = System.Windows.Forms.Cursors.Hand
        Me.btnStart.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.btnStart.Location = New System.Drawing.Point(493, 28)
        Me.btnStart.Name = "btnStart"
        Me.btnStart.Size = New System.Drawing.Size(103, 23)
        Me.btnStart.TabIndex = 39
        Me.btnStart.Text = "Start"
        '
        'btnDelete
        '
        Me.btnDelete.Anchor = (System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right)
        Me.btnDelete.BackColor = System.Drawing.SystemColors.Control
        Me.btnDelete.Cursor = System.Windows.Forms.Cursors.Hand
        Me.btnDelete.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.btnDelete.Location = New System.Drawing.Point(518, 402)
        Me.btnDelete.Name = "btnDelete"
        Me.btnDelete.Size = New System.Drawing.Size(81, 23)
        Me.btnDelete.TabIndex = 42
        Me.btnDelete.Text = "Delete"
        '
        'btnSelect
        '
        Me.btnSelect.Anchor = (System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right)
        Me.btnSelect.BackColor = System.Drawing.SystemColors.Control
        Me.btnSelect.Cursor = System.Windows.Forms.Cursors.Hand
        Me.btnSelect.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.btnSelect.Location = New System.Drawing.Point(422, 402)
        Me.btnSelect.Name = "btnSelect"
        Me.btnSelect.Size = New System.Drawing.Size(81, 23)
        Me.btnSelect.TabIndex = 41
        Me.btnSelect.Text = "Select All"
        '
        'btnRestoreBackup
        '
        Me.btnRestoreBackup.Anchor = (System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left)
        Me.btnRestoreBackup.BackColor = System.Drawing.SystemColors.Control
        Me.btnRestoreBackup.Cursor = System.Windows.Forms.Cursors.Hand
        Me.btnRestoreBackup.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.btnRestoreBackup.Location = New System.Drawing.Point(150, 404)
        Me.btnRestoreBackup.Name = "btnRestoreBackup"
        Me.btnRestoreBackup.Size = New System.Drawing.Size(127, 23)
        Me.btnRestoreBackup.TabIndex = 44
        Me.btnRestoreBackup.Text = "Restore Registry"
        '
        'btnBackupRegistry
        '
        Me.btnBackupRegistry.Anchor = (System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left)
        Me.btnBackupRegistry.BackColor = System.Drawing.SystemColors.Control
        Me.btnBackupRegistry.Cursor = System.Windows.Forms.Cursors.Hand
        Me.btnBackupRegistry.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.btnBackupRegistry.Location = New System.Drawing.Point(13, 404)
        Me.btnBackupRegistry.Name = "btnBackupRegistry"
        Me.btnBackupRegistry.Size = New System.Drawing.Size(127, 23)
        Me.btnBackupRegistry.TabIndex = 43
        Me.btnBackupRegistry.Text = "Backup Registry"
        '
        'StatusBar1
        '
        Me.StatusBar1.Location = New System.Drawing.Point(0, 434)
        Me.StatusBar1.Name = "StatusBar1"
        Me.StatusBar1.Size = New System.Drawing.Size(612, 22)
        Me.StatusBar1.TabIndex = 45
        '
        'frmRegistryCleaner
        '
        Me.AutoScaleBaseSize = New System.Drawing.Size(6, 14)
        Me.BackColor = System.Drawing.Color.White
        Me.ClientSize = New System.Drawing.Size(612, 456)
        Me.Controls.AddRange(New System.Windows.Forms.Control() {Me.StatusBar1, Me.btnRestoreBackup, Me.btnBackupRegistry, Me.btnDelete, Me.btnSelect, Me.btnStop, Me.btnStart, Me.livScanResult, Me.clbSelectedItem, Me.PictureBox1})
        Me.Cursor = System.Windows.Forms.Cursors.Hand
        Me.Font = New System.Drawing.Font("Arial", 11.5!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Pixel, CType(0, Byte))
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.Name = "frmRegistryCleaner"
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "Registry Cleaner"
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents btnSelect As System.Windows.Forms.Button
    Friend WithEvents btnStart As System.Windows.Forms.Button
    Friend WithEvents btnDelete As System.Windows.Forms.Button
    Friend WithEvents StatusBar1 As System.Windows.Forms.StatusBar
    Friend WithEvents clbSelectedItem As System.Windows.Forms.CheckedListBox
    Friend WithEvents btnBackupRegistry As System.Windows.Forms.Button
    Friend WithEvents btnStop As System.Windows.Forms.Button
    Friend WithEvents sfdBackupReg As System.Windows.Forms.SaveFileDialog
    Friend WithEvents livScanResult As System.Windows.Forms.ListView
    Friend WithEvents ILReg As System.Windows.Forms.ImageList
    Friend WithEvents CHMainKeyName As System.Windows.Forms.ColumnHeader
    Friend WithEvents CHSubKeyName As System.Windows.Forms.ColumnHeader
    Friend WithEvents ofdResRegistry As System.Windows.Forms.OpenFileDialog
    Friend WithEvents btnRestoreBackup As System.Windows.Forms.Button
    Friend WithEvents CHExplain As System.Windows.Forms.ColumnHeader
    Friend WithEvents CHValue As System.Windows.Forms.ColumnHeader
    Friend WithEvents PictureBox1 As System.Windows.Forms.PictureBox
    Friend WithEvents CHValueName As System.Windows.Forms.ColumnHeader
End Class
