<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmPrivacyProtector
    Inherits System.Windows.Forms.Form

    'Form overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing Then
            If Not (components Is Nothing) Then
                components.Dispose()
            End If
        End If
        MyBase.Dispose(disposing)
    End Sub
    Friend WithEvents PictureBox1 As System.Windows.Forms.PictureBox
    Friend WithEvents btnClean As System.Windows.Forms.Button
    Friend WithEvents btnSelectAll As System.Windows.Forms.Button
    Friend WithEvents btnHistoryViewer As System.Windows.Forms.Button
    Friend WithEvents TreeListView1 As System.Windows.Forms.TreeListView
    Friend WithEvents ColumnHeader1 As System.Windows.Forms.ColumnHeader
    Friend WithEvents ColumnHeader2 As System.Windows.Forms.ColumnHeader
    Friend WithEvents btnExpandAll As System.Windows.Forms.Button
    Friend WithEvents ilPP As System.Windows.Forms.ImageList
    Friend WithEvents ilPP12 As System.Windows.Forms.ImageList

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container
        Dim resources As System.Resources.ResourceManager = New System.Resources.ResourceManager(GetType(frmPrivacyProtector))
        Me.PictureBox1 = New System.Windows.Forms.PictureBox
        Me.btnClean = New System.Windows.Forms.Button
        Me.btnSelectAll = New System.Windows.Forms.Button
        Me.ilPP12 = New System.Windows.Forms.ImageList(Me.components)
        Me.btnHistoryViewer = New System.Windows.Forms.Button
        Me.TreeListView1 = New System.Windows.Forms.TreeListView
        Me.ColumnHeader1 = New System.Windows.Forms.ColumnHeader
        Me.ColumnHeader2 = New System.Windows.Forms.ColumnHeader
        Me.btnExpandAll = New System.Windows.Forms.Button
        Me.ilPP = New System.Windows.Forms.ImageList(Me.components)
        Me.SuspendLayout()
        '
        'PictureBox1
        '
        Me.PictureBox1.Image = CType(resources.GetObject("PictureBox1.Image"), System.Drawing.Image)
        Me.PictureBox1.Location = New System.Drawing.Point(22, 349)
        Me.PictureBox1.Name = "PictureBox1"
        Me.PictureBox1.Size = New System.Drawing.Size(48, 48)
        Me.PictureBox1.SizeMode = System.Windows.Forms.PictureBoxSizeMode.StretchImage
        Me.PictureBox1.TabIndex = 12
        Me.PictureBox1.TabStop = False
        '
        'btnClean
        '
        Me.btnClean.BackColor = System.Drawing.SystemColors.Control
        Me.btnClean.Cursor = System.Windows.Forms.Cursors.Hand
        Me.btnClean.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.btnClean.Font = New System.Drawing.Font("Arial", 11.5!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Pixel, CType(0, Byte))
        Me.btnClean.Location = New System.Drawing.Point(507, 361)
        Me.btnClean.Name = "btnClean"
        Me.btnClean.Size = New System.Drawing.Size(98, 23)
        Me.btnClean.TabIndex = 44
        Me.btnClean.Text = "Clean Up"
        '
        'btnSelectAll
        '
        Me.btnSelectAll.BackColor = System.Drawing.SystemColors.Control
        Me.btnSelectAll.Cursor = System.Windows.Forms.Cursors.Hand
        Me.btnSelectAll.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.btnSelectAll.Location = New System.Drawing.Point(370, 361)
        Me.btnSelectAll.Name = "btnSelectAll"
        Me.btnSelectAll.Size = New System.Drawing.Size(98, 23)
        Me.btnSelectAll.TabIndex = 43
        Me.btnSelectAll.Text = "Select All"
        '
        'ilPP12
        '
        Me.ilPP12.ColorDepth = System.Windows.Forms.ColorDepth.Depth32Bit
        Me.ilPP12.ImageSize = New System.Drawing.Size(16, 16)
        Me.ilPP12.ImageStream = CType(resources.GetObject("ilPP12.ImageStream"), System.Windows.Forms.ImageListStreamer)
        Me.ilPP12.TransparentColor = System.Drawing.Color.Transparent
        '
        'btnHistoryViewer
        '
        Me.btnHistoryViewer.BackColor = System.Drawing.SystemColors.Control
        Me.btnHistoryViewer.Cursor = System.Windows.Forms.Cursors.Hand
        Me.btnHistoryViewer.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.btnHistoryViewer.Location = New System.Drawing.Point(92, 361)
        Me.btnHistoryViewer.Name = "btnHistoryViewer"
        Me.btnHistoryViewer.Size = New System.Drawing.Size(140, 23)
        Me.btnHistoryViewer.TabIndex = 46
        Me.btnHistoryViewer.Text = "History Viewer"
        '
        'TreeListView1
        '
        Me.TreeListView1.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.TreeListView1.CheckBoxes = System.Windows.Forms.CheckBoxesTypes.Recursive
        Me.TreeListView1.Columns.AddRange(New System.Windows.Forms.ColumnHeader() {Me.ColumnHeader1, Me.ColumnHeader2})
        Me.TreeListView1.GridLines = True
        Me.TreeListView1.Location = New System.Drawing.Point(18, 17)
        Me.TreeListView1.MultiSelect = False
        Me.TreeListView1.Name = "TreeListView1"
        Me.TreeListView1.Size = New System.Drawing.Size(588, 331)
        Me.TreeListView1.SmallImageList = Me.ilPP
        Me.TreeListView1.Sorting = System.Windows.Forms.SortOrder.None
        Me.TreeListView1.TabIndex = 47
        '
        'ColumnHeader1
        '
        Me.ColumnHeader1.Text = "Cleared Entries"
        Me.ColumnHeader1.Width = 450
        '
        'ColumnHeader2
        '
        Me.ColumnHeader2.Text = "Status"
        Me.ColumnHeader2.Width = 100
        '
        'btnExpandAll
        '
        Me.btnExpandAll.BackColor = System.Drawing.SystemColors.Control
        Me.btnExpandAll.Cursor = System.Windows.Forms.Cursors.Hand
        Me.btnExpandAll.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.btnExpandAll.Location = New System.Drawing.Point(268, 361)
        Me.btnExpandAll.Name = "btnExpandAll"
        Me.btnExpandAll.Size = New System.Drawing.Size(98, 23)
        Me.btnExpandAll.TabIndex = 48
        Me.btnExpandAll.Text = "Expand All"
        '
        'ilPP
        '
        Me.ilPP.ColorDepth = System.Windows.Forms.ColorDepth.Depth32Bit
        Me.ilPP.ImageSize = New System.Drawing.Size(16, 16)
        Me.ilPP.ImageStream = CType(resources.GetObject("ilPP.ImageStream"), System.Windows.Forms.ImageListStreamer)
        Me.ilPP.TransparentColor = System.Drawing.Color.Transparent
        '
        'frmPrivacyProtector
        '
        Me.AutoScaleBaseSize = New System.Drawing.Size(6, 14)
        Me.BackColor = System.Drawing.Color.White
        Me.ClientSize = New System.Drawing.Size(620, 398)
        Me.Controls.Add(Me.btnExpandAll)
        Me.Controls.Add(Me.TreeListView1)
        Me.Controls.Add(Me.btnHistoryViewer)
        Me.Controls.Add(Me.btnClean)
        Me.Controls.Add(Me.btnSelectAll)
        Me.Controls.Add(Me.PictureBox1)
        Me.Font = New System.Drawing.Font("Arial", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Pixel, CType(0, Byte))
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "frmPrivacyProtector"
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "Privacy Protector"
        Me.ResumeLayout(False)

    End Sub

End Class
