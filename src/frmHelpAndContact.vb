' Shows the program's help and contact dialog, which fades in when opened and fades out when
' closed. Timer1 moves Opacity by 0.1 per tick, and blnFadeout sets the direction. Load fills the
' info label from ainfo and, for a registered copy, shows the registered name in the register
' link. Each link opens a file, web page or mail message through the shell. Closing waits, pumping
' messages, until the fade-out finishes.
Imports System.ComponentModel
Public Class frmHelpAndContact
    ''' <summary>
    ''' Stays False during the fade-in; only Closing sets it, which reverses the direction of
    ''' Timer1_Tick.
    ''' </summary>
    Private blnFadeout As Boolean

    Private Sub frmHelpAndContact_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Timer1.Enabled = True
        ' Starting fully transparent means ten ticks of 0.1 bring the form to full opacity.
        Me.Opacity = 0
        Dim strSoftInfo As String
        strSoftInfo = ainfo.Title & " " & ainfo.Version & Environment.NewLine
        strSoftInfo = strSoftInfo & ainfo.Description & Environment.NewLine
        strSoftInfo = strSoftInfo & ainfo.Copyright & Environment.NewLine
        strSoftInfo = strSoftInfo & ainfo.Company & Environment.NewLine
        lblSoftInfo.Text = strSoftInfo

        If blnRegistered Then
            ' A registered copy shows its name here, and llRegister_LinkClicked then ignores
            ' clicks.
            llRegister.LinkBehavior = LinkBehavior.NeverUnderline
            llRegister.Text = "Registered to " & MyClsRegister.GetRegName()
        End If
    End Sub

    Private Sub LinkLabel3_LinkClicked(ByVal sender As System.Object, ByVal e As System.Windows.Forms.LinkLabelLinkClickedEventArgs) Handles LinkLabel3.LinkClicked
        Try
            ' Beside the program, whatever the working directory.
            System.Diagnostics.Process.Start(Application.StartupPath & "\ASCHelp.chm")
        Catch
            MessageBox.Show("Cannot open the help file!")
        End Try
    End Sub

    Private Sub llOK_LinkClicked(ByVal sender As System.Object, ByVal e As System.Windows.Forms.LinkLabelLinkClickedEventArgs) Handles llOK.LinkClicked
        Me.Close()
    End Sub

    Private Sub llWebsite_LinkClicked(ByVal sender As System.Object, ByVal e As System.Windows.Forms.LinkLabelLinkClickedEventArgs) Handles llWebsite.LinkClicked
        Try
            ' A failure to open the page is ignored.
            System.Diagnostics.Process.Start("http://www.vendor.example")
        Catch
        End Try
    End Sub

    Private Sub llRegister_LinkClicked(ByVal sender As System.Object, ByVal e As System.Windows.Forms.LinkLabelLinkClickedEventArgs) Handles llRegister.LinkClicked
        If Not blnRegistered Then
            Dim frmReg As New frmRegister
            frmReg.ShowDialog()
        End If
    End Sub

    Private Sub llContact_LinkClicked(ByVal sender As System.Object, ByVal e As System.Windows.Forms.LinkLabelLinkClickedEventArgs) Handles llContact.LinkClicked
        Try
            ' The subject line carries the version from ainfo.
            System.Diagnostics.Process.Start("mailto:support@vendor.example?subject=I am the user of Advanced System Cleaner " + ainfo.Version)
        Catch
            MessageBox.Show("failed in sending email!")
        End Try
    End Sub

    Private Sub llPurchase_LinkClicked(ByVal sender As System.Object, ByVal e As System.Windows.Forms.LinkLabelLinkClickedEventArgs) Handles llPurchase.LinkClicked
        Try
            System.Diagnostics.Process.Start(ainfo.BuyNowLink)
        Catch
        End Try
    End Sub


    Private Sub Timer1_Tick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Timer1.Tick
        ' Fade-in raises opacity until it is 1, and fade-out lowers it until it is 0; each
        ' direction turns the timer off when it ends.
        If Not blnFadeout Then
            Me.Opacity = Me.Opacity + 0.1
            If Me.Opacity = 1 Then Timer1.Enabled = False
        Else
            Me.Opacity = Me.Opacity - 0.1
            If Me.Opacity = 0 Then Timer1.Enabled = False
        End If
    End Sub

    Private Sub frmHelpAndContact_Closing(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles MyBase.Closing
        Timer1.Enabled = True
        blnFadeout = True
        ' Application.DoEvents lets Timer1 keep ticking here, so the window visibly fades out
        ' before the close finishes.
        Do Until Me.Opacity = 0
            Application.DoEvents()
        Loop
    End Sub
End Class
