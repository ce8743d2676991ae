Partial Class frmJunkCleaner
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
    Friend WithEvents btnStart As System.Windows.Forms.Button
    Friend WithEvents btnOptions As System.Windows.Forms.Button
    Friend WithEvents livScanFile As System.Windows.Forms.ListView
    Friend WithEvents ColumnHeaderFileName As System.Windows.Forms.ColumnHeader
    Friend WithEvents btnSelect As System.Windows.Forms.Button
    Friend WithEvents ColumnHeaderLength As System.Windows.Forms.ColumnHeader
    Friend WithEvents LivDrv As System.Windows.Forms.ListView
    Friend WithEvents CHDrv As System.Windows.Forms.ColumnHeader
    Friend WithEvents btnDelete As System.Windows.Forms.Button
    Friend WithEvents CHType As System.Windows.Forms.ColumnHeader
    Friend WithEvents CHTotalSpc As System.Windows.Forms.ColumnHeader
    Friend WithEvents CHFreeSpc As System.Windows.Forms.ColumnHeader
    Friend WithEvents ILDrv As System.Windows.Forms.ImageList
    Friend WithEvents StatusBar1 As System.Windows.Forms.StatusBar
    Friend WithEvents GroupBox1 As System.Windows.Forms.GroupBox
    Friend WithEvents PictureBox1 As System.Windows.Forms.PictureBox
    <System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container
        Dim resources As System.Resources.ResourceManager = New System.Resources.ResourceManager(GetType(frmJunkCleaner))
        Me.ILDrv = New System.Windows.Forms.ImageList(Me.components)
        Me.btnDelete = New System.Windows.Forms.Button
        Me.btnSelect = New System.Windows.Forms.Button
        Me.btnOptions = New System.Windows.Forms.Button
        Me.btnStart = New System.Windows.Forms.Button
        Me.livScanFile = New System.Windows.Forms.ListView
        Me.ColumnHeaderFileName = New System.Windows.Forms.ColumnHeader
        Me.ColumnHeaderLength = New System.Windows.Forms.ColumnHeader
        Me.GroupBox1 = New System.Windows.Forms.GroupBox
        Me.LivDrv = New System.Windows.Forms.ListView
        Me.CHDrv = New System.Windows.Forms.ColumnHeader
        Me.CHType = New System.Windows.Forms.ColumnHeader
        Me.CHTotalSpc = New System.Windows.Forms.ColumnHeader
        Me.CHFreeSpc = New System.Windows.Forms.ColumnHeader
        Me.PictureBox1 = New System.Windows.Forms.PictureBox
        Me.StatusBar1 = New System.Windows.Forms.StatusBar
        Me.GroupBox1.SuspendLayout()
        Me.SuspendLayout()
        '
        'ILDrv
        '
        Me.ILDrv.ColorDepth = System.Windows.Forms.ColorDepth.Depth32Bit
        Me.ILDrv.ImageSize = New System.Drawing.Size(16, 16)
        Me.ILDrv.TransparentColor = System.Drawing.Color.Transparent
        '
        'btnDelete
        '
        Me.btnDelete.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnDelete.BackColor = System.Drawing.SystemColors.Control
        Me.btnDelete.Cursor = System.Windows.Forms.Cursors.Hand
        Me.btnDelete.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.btnDelete.Location = New System.Drawing.Point(505, 403)
        Me.btnDelete.Name = "btnDelete"
        Me.btnDelete.Size = New System.Drawing.Size(90, 23)
        Me.btnDelete.TabIndex = 40
        Me.btnDelete.Text = "Delete"
        '
        'btnSelect
        '
        Me.btnSelect.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnSelect.BackColor = System.Drawing.SystemColors.Control
        Me.btnSelect.Cursor = System.Windows.Forms.Cursors.Hand
        Me.btnSelect.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.btnSelect.Location = New System.Drawing.Point(409, 403)
        Me.btnSelect.Name = "btnSelect"
        Me.btnSelect.Size = New System.Drawing.Size(90, 23)
        Me.btnSelect.TabIndex = 39
        Me.btnSelect.Text = "Select All"
        '
        'btnOptions
        '
        Me.btnOptions.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnOptions.BackColor = System.Drawing.SystemColors.Control
        Me.btnOptions.Cursor = System.Windows.Forms.Cursors.Hand
        Me.btnOptions.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.btnOptions.Location = New System.Drawing.Point(489, 67)
        Me.btnOptions.Name = "btnOptions"
        Me.btnOptions.Size = New System.Drawing.Size(108, 23)
        Me.btnOptions.TabIndex = 38
        Me.btnOptions.Text = "Options..."
        '
        'btnStart
        '
        Me.btnStart.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnStart.BackColor = System.Drawing.SystemColors.Control
        Me.btnStart.Cursor = System.Windows.Forms.Cursors.Hand
        Me.btnStart.Enabled = False
        Me.btnStart.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.btnStart.Location = New System.Drawing.Point(489, 94)
        Me.btnStart.Name = "btnStart"
        Me.btnStart.Size = New System.Drawing.Size(108, 23)
        Me.btnStart.TabIndex = 37
        Me.btnStart.Text = "Start"
        '
        'livScanFile
        '
        Me.livScanFile.AllowColumnReorder = True
        Me.livScanFile.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
                    Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.livScanFile.CheckBoxes = True
        Me.livScanFile.Columns.AddRange(New System.Windows.Forms.ColumnHeader() {Me.ColumnHeaderFileName, Me.ColumnHeaderLength})
        Me.livScanFile.Font = New System.Drawing.Font("Arial", 11.5!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Pixel, CType(0, Byte))
        Me.livScanFile.FullRowSelect = True
        Me.livScanFile.GridLines = True
        Me.livScanFile.Location = New System.Drawing.Point(8, 132)
        Me.livScanFile.MultiSelect = False
        Me.livScanFile.Name = "livScanFile"
        Me.livScanFile.Size = New System.Drawing.Size(588, 263)
        Me.livScanFile.TabIndex = 35
        Me.livScanFile.View = System.Windows.Forms.View.Details
        '
        'ColumnHeaderFileName
        '
        Me.ColumnHeaderFileName.Text = "Files Name"
        Me.ColumnHeaderFileName.Width = 470
        '
        'ColumnHeaderLength
        '
        Me.ColumnHeaderLength.Text = "Size(KB)"
        Me.ColumnHeaderLength.Width = 85
        '
        'GroupBox1
        '
        Me.GroupBox1.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.GroupBox1.Controls.AddRange(New System.Windows.Forms.Control() {Me.LivDrv})
        Me.GroupBox1.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.GroupBox1.Font = New System.Drawing.Font("Arial", 11.5!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Pixel, CType(0, Byte))
        Me.GroupBox1.Location = New System.Drawing.Point(8, 5)
        Me.GroupBox1.Name = "GroupBox1"
        Me.GroupBox1.Size = New System.Drawing.Size(466, 115)
        Me.GroupBox1.TabIndex = 34
        Me.GroupBox1.TabStop = False
        Me.GroupBox1.Text = "Select Drives from the list box below and click 'Start'"
        '
        'LivDrv
        '
        Me.LivDrv.CheckBoxes = True
        Me.LivDrv.Columns.AddRange(New System.Windows.Forms.ColumnHeader() {Me.CHDrv, Me.CHType, Me.CHTotalSpc, Me.CHFreeSpc})
        Me.LivDrv.Dock = System.Windows.Forms.DockStyle.Fill
        Me.LivDrv.Font = New System.Drawing.Font("Arial", 11.5!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Pixel, CType(0, Byte))
        Me.LivDrv.FullRowSelect = True
        Me.LivDrv.HeaderStyle = System.Windows.Forms.ColumnHeaderStyle.Nonclickable
        Me.LivDrv.Location = New System.Drawing.Point(3, 17)
        Me.LivDrv.Name = "LivDrv"
        Me.LivDrv.Size = New System.Drawing.Size(460, 95)
        Me.LivDrv.SmallImageList = Me.ILDrv
        Me.LivDrv.TabIndex = 0
        Me.LivDrv.View = System.Windows.Forms.View.Details
        '
        'CHDrv
        '
        Me.CHDrv.Text = "Drive"
        Me.CHDrv.Width = 65
        '
        'CHType
        '
        Me.CHType.Text = "Type"
        Me.CHType.Width = 110
        '
        'CHTotalSpc
        '
        Me.CHTotalSpc.Text = "Total Space(MB)"
        Me.CHTotalSpc.Width = 105
        '
        'CHFreeSpc
        '
        Me.CHFreeSpc.Text = "Free Space(MB)"
        Me.CHFreeSpc.Width = 105
        '
        'PictureBox1
        '
        Me.PictureBox1.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.PictureBox1.Image = CType(resources.GetObject("PictureBox1.Image"), System.Drawing.Bitmap)
        Me.PictureBox1.Location = New System.Drawing.Point(520, 13)
        Me.PictureBox1.Name = "PictureBox1"
        Me.PictureBox1.Size = New System.Drawing.Size(48, 48)
        Me.PictureBox1.SizeMode = System.Windows.Forms.PictureBoxSizeMode.AutoSize
        Me.PictureBox1.TabIndex = 41
        Me.PictureBox1.TabStop = False
        '
        'StatusBar1
        '
        Me.StatusBar1.Location = New System.Drawing.Point(0, 434)
        Me.StatusBar1.Name = "StatusBar1"
        Me.StatusBar1.Size = New System.Drawing.Size(612, 22)
        Me.StatusBar1.TabIndex = 43
        '
        'frmJunkCleaner
        '
        Me.AutoScaleBaseSize = New System.Drawing.Size(6, 14)
        Me.BackColor = System.Drawing.Color.White
        Me.ClientSize = New System.Drawing.Size(612, 456)
        Me.Controls.AddRange(New System.Windows.Forms.Control() {Me.StatusBar1, Me.PictureBox1, Me.btnDelete, Me.btnSelect, Me.btnOptions, Me.btnStart, Me.livScanFile, Me.GroupBox1})
        Me.Font = New System.Drawing.Font("Arial", 11.5!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Pixel, CType(0, Byte))
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.Name = "frmJunkCleaner"
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "Junk Cleaner"
        Me.GroupBox1.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub

End Class
