Partial Class frmASC
    Inherits System.Windows.Forms.Form

    Friend WithEvents btnJunkCleaner As System.Windows.Forms.Button
    Friend WithEvents btnRegistryCleaner As System.Windows.Forms.Button
    Friend WithEvents btnPrivacyProtector As System.Windows.Forms.Button
    Friend WithEvents btnHelpAndContact As System.Windows.Forms.Button

    Private Sub InitializeComponent()
        Me.btnJunkCleaner = New System.Windows.Forms.Button
        Me.btnRegistryCleaner = New System.Windows.Forms.Button
        Me.btnPrivacyProtector = New System.Windows.Forms.Button
        Me.btnHelpAndContact = New System.Windows.Forms.Button
        Me.SuspendLayout()
        '
        'btnJunkCleaner
        '
        Me.btnJunkCleaner.Location = New System.Drawing.Point(70, 20)
        Me.btnJunkCleaner.Size = New System.Drawing.Size(160, 30)
        Me.btnJunkCleaner.Text = "Junk Cleaner"
        '
        'btnRegistryCleaner
        '
        Me.btnRegistryCleaner.Location = New System.Drawing.Point(70, 60)
        Me.btnRegistryCleaner.Size = New System.Drawing.Size(160, 30)
        Me.btnRegistryCleaner.Text = "Registry Cleaner"
        '
        'btnPrivacyProtector
        '
        Me.btnPrivacyProtector.Location = New System.Drawing.Point(70, 100)
        Me.btnPrivacyProtector.Size = New System.Drawing.Size(160, 30)
        Me.btnPrivacyProtector.Text = "Privacy Protector"
        '
        'btnHelpAndContact
        '
        Me.btnHelpAndContact.Location = New System.Drawing.Point(70, 140)
        Me.btnHelpAndContact.Size = New System.Drawing.Size(160, 30)
        Me.btnHelpAndContact.Text = "Help and Contact"
        '
        'frmASC
        '
        Me.ClientSize = New System.Drawing.Size(300, 190)
        Me.Controls.AddRange(New System.Windows.Forms.Control() {Me.btnJunkCleaner, Me.btnRegistryCleaner, Me.btnPrivacyProtector, Me.btnHelpAndContact})
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
        Me.MaximizeBox = False
        Me.Name = "frmASC"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "Advanced System Cleaner"
        Me.ResumeLayout(False)
    End Sub

End Class
