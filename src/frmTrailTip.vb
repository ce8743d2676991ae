''' <summary>
''' Trial reminder shown when no valid registration is found. On load it checks a 20-day trial and
''' shows the days left, or an expiry message with the Continue link relabelled Unlock. Continue
''' opens the main form, Unlock opens the registration dialog, the purchase link opens the buy page,
''' and Exit or closing the form ends the program.
''' </summary>
Public Class frmTrailTip

    Public Sub New()
        MyBase.New()

        '该调用是 Windows 窗体设计器所必需的。
        InitializeComponent()

        '在 InitializeComponent() 调用之后添加任何初始化

    End Sub

    Private Sub llExit_LinkClicked(ByVal sender As System.Object, ByVal e As System.Windows.Forms.LinkLabelLinkClickedEventArgs) Handles llExit.LinkClicked
        End
    End Sub

    Private Sub llPurchase_LinkClicked(ByVal sender As System.Object, ByVal e As System.Windows.Forms.LinkLabelLinkClickedEventArgs) Handles llPurchase.LinkClicked
        Try
            Process.Start(ainfo.BuyNowLink)
        Catch
        End Try
    End Sub

    ''' <summary>
    ''' Branches on the link text set in Load, so these two strings must stay in step with each
    ''' other.
    ''' </summary>
    Private Sub llContinue_LinkClicked(ByVal sender As System.Object, ByVal e As System.Windows.Forms.LinkLabelLinkClickedEventArgs) Handles llContinue.LinkClicked
        If llContinue.Text = "Continue" Then
            Dim f As New frmASC
            f.Show()
            Me.Dispose()
        Else
            Dim fg As New frmRegister
            fg.ShowDialog()
        End If


    End Sub

    Private Sub frmTrailTip_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Me.Text = "Advanced System Cleaner " & ainfo.Version
        ' IsExpired must run before RemainDays, because it loads the first-run date that
        ' RemainDays subtracts from.
        If MyClsExpired.IsExpired(20) Then
            lblDayLeft.Text = "Your trial period has elapsed."
            llContinue.Text = "Unlock"
        Else
            lblDayLeft.Text = MyClsExpired.RemainDays(20) & " Days left to try"
        End If
    End Sub

    ''' <summary>
    ''' Main started the message loop with no main form, so ending the process here is what makes
    ''' closing this form exit the application.
    ''' </summary>
    Private Sub frmTrailTip_Closing(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles MyBase.Closing
        End
    End Sub
End Class
