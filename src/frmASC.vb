''' <summary>
''' Serves as the hub window: each button creates a new tool form and shows it without blocking, so
''' repeated clicks open separate windows, each with its own state. Because the message loop runs
''' with no main form, closing this window calls Application.Exit, which also closes any tool
''' windows still open.
''' </summary>
Public Class frmASC

    Public Sub New()
        InitializeComponent()
    End Sub

    Private Sub btnJunkCleaner_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnJunkCleaner.Click
        Dim f As New frmJunkCleaner
        f.Show()
    End Sub

    Private Sub btnRegistryCleaner_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnRegistryCleaner.Click
        Dim f As New frmRegistryCleaner
        f.Show()
    End Sub

    Private Sub btnPrivacyProtector_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnPrivacyProtector.Click
        Dim f As New frmPrivacyProtector
        f.Show()
    End Sub

    Private Sub btnHelpAndContact_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnHelpAndContact.Click
        Dim f As New frmHelpAndContact
        f.Show()
    End Sub

    ' Load.Main runs Application.Run() with no main form, so the main window ends the program.
    Private Sub frmASC_Closed(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Closed
        Application.Exit()
    End Sub
End Class
