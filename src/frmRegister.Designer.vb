Partial Class frmRegister
    Inherits System.Windows.Forms.Form

    Friend WithEvents lblUserName As System.Windows.Forms.Label
    Friend WithEvents lblCode As System.Windows.Forms.Label
    Friend WithEvents txtUserName As System.Windows.Forms.TextBox
    Friend WithEvents txtCode As System.Windows.Forms.TextBox
    Friend WithEvents btnOK As System.Windows.Forms.Button
    Friend WithEvents btnCancel As System.Windows.Forms.Button

    Private Sub InitializeComponent()
        Me.lblUserName = New System.Windows.Forms.Label
        Me.lblCode = New System.Windows.Forms.Label
        Me.txtUserName = New System.Windows.Forms.TextBox
        Me.txtCode = New System.Windows.Forms.TextBox
        Me.btnOK = New System.Windows.Forms.Button
        Me.btnCancel = New System.Windows.Forms.Button
        Me.SuspendLayout()
        '
        'lblUserName
        '
        Me.lblUserName.Location = New System.Drawing.Point(15, 18)
        Me.lblUserName.Size = New System.Drawing.Size(110, 20)
        Me.lblUserName.Text = "User Name:"
        '
        'lblCode
        '
        Me.lblCode.Location = New System.Drawing.Point(15, 50)
        Me.lblCode.Size = New System.Drawing.Size(110, 20)
        Me.lblCode.Text = "Registration Code:"
        '
        'txtUserName
        '
        Me.txtUserName.Location = New System.Drawing.Point(130, 15)
        Me.txtUserName.Size = New System.Drawing.Size(200, 20)
        '
        'txtCode
        '
        Me.txtCode.Location = New System.Drawing.Point(130, 47)
        Me.txtCode.Size = New System.Drawing.Size(200, 20)
        '
        'btnOK
        '
        Me.btnOK.Location = New System.Drawing.Point(170, 85)
        Me.btnOK.Size = New System.Drawing.Size(75, 25)
        Me.btnOK.Text = "OK"
        '
        'btnCancel
        '
        Me.btnCancel.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.btnCancel.Location = New System.Drawing.Point(255, 85)
        Me.btnCancel.Size = New System.Drawing.Size(75, 25)
        Me.btnCancel.Text = "Cancel"
        '
        'frmRegister
        '
        Me.AcceptButton = Me.btnOK
        Me.CancelButton = Me.btnCancel
        Me.ClientSize = New System.Drawing.Size(345, 125)
        Me.Controls.AddRange(New System.Windows.Forms.Control() {Me.lblUserName, Me.lblCode, Me.txtUserName, Me.txtCode, Me.btnOK, Me.btnCancel})
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "frmRegister"
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "Register Advanced System Cleaner"
        Me.ResumeLayout(False)
    End Sub

End Class
