''' <summary>
''' Takes a user name and a code, trims both, and stays open after a rejected code so it can be
''' typed again; only an accepted code closes it.
''' </summary>
Public Class frmRegister

    Public Sub New()
        InitializeComponent()
    End Sub

    ' The name and code are stored where MyClsRegister reads them; MyClsRegister.Registered decides.
    Private Sub btnOK_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnOK.Click
        MyClsRegConfig.WriteRegConfig("UserName", txtUserName.Text.Trim)
        MyClsRegConfig.WriteRegConfig("Code", txtCode.Text.Trim)
        MyClsRegister.Registered()
        ' The outcome is read from the shared flag blnRegistered, so the call above must set it
        ' before this test.
        If blnRegistered Then
            MessageBox.Show("Thank you for registering Advanced System Cleaner!", "Registered", MessageBoxButtons.OK, MessageBoxIcon.Information)
            Me.Close()
        Else
            MessageBox.Show("The registration code is not valid.", "Not registered", MessageBoxButtons.OK, MessageBoxIcon.Error)
        End If
    End Sub
End Class
