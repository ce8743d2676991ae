Imports System.Reflection
Imports Microsoft.Win32

''' <summary>
''' The start as a user meets it, unregistered: the trial window, the main window, registration
''' and Help and Contact.
''' </summary>
Public Class StartTests
    Implements IDisposable

    ''' <summary>
    ''' Holds the trial values ASCDays and ASCExpire.
    ''' </summary>
    Private Const TrialKey As String = "Software\Microsoft\Windows\CurrentVersion\Internet Settings"
    Private ReadOnly RK As RegistryKey

    Public Sub New()
        ' Windows always has this key; the start command makes it from stubs/registry.
        RK = Registry.CurrentUser.CreateSubKey(TrialKey)
        ' Each test starts unregistered, with no first run and no expiry.
        ClearValues()
    End Sub

    Public Sub Dispose() Implements IDisposable.Dispose
        ClearValues()
        ' Copied to a list first, since disposing a form removes it from OpenForms during the
        ' loop.
        For Each f As Form In New List(Of Form)(Application.OpenForms.Cast(Of Form))
            f.Dispose()
        Next
    End Sub

    ''' <summary>Keys stay open: under Mono, closing one handle breaks the program's handles.</summary>
    Private Sub ClearValues()
        ' Missing values are ignored.
        RK.DeleteValue("ASCDays", False)
        RK.DeleteValue("ASCExpire", False)
        Dim Own As RegistryKey = Registry.CurrentUser.CreateSubKey(MyClsRegConfig.KeyPath)
        Own.DeleteValue("UserName", False)
        Own.DeleteValue("Code", False)
    End Sub

    ''' <summary>Stores a first-run date as the program does, through Module2's own Encode.</summary>
    Private Sub SetFirstRun(ByVal daysAgo As Integer)
        Dim Encode As MethodInfo = GetType(Module2).GetMethod("Encode", BindingFlags.NonPublic Or BindingFlags.Static)
        ' Encode is non-public and static, so it is invoked by reflection with the date string and
        ' 5 as Short.
        RK.SetValue("ASCDays", Encode.Invoke(Nothing, New Object() {CStr(Date.Today.AddDays(-daysAgo)), CShort(5)}))
    End Sub

    Private Function ShowTrail() As frmTrailTip
        Dim f As New frmTrailTip
        f.Show()
        Application.DoEvents()
        Return f
    End Function

    Private Shared Function OpenForm(Of T As Form)() As T
        ' The first open form of type T, or Nothing.
        Return Application.OpenForms.OfType(Of T).FirstOrDefault
    End Function

    <Fact>
    Public Sub TrialCountsDownFromTheStoredFirstRunAndThenLocks()
        Dim f As frmTrailTip = ShowTrail()
        ' With no stored first run the trial shows 20 days and stores an encoded first run, which
        ' differs from the plain date.
        Assert.Equal("20 Days left to try", f.lblDayLeft.Text)
        Dim Stored As String = CStr(RK.GetValue("ASCDays"))
        Assert.NotEmpty(Stored)
        Assert.NotEqual(CStr(Date.Today), Stored)
        f.Dispose()

        ' Five days ago leaves 15 of the 20 days.
        SetFirstRun(5)
        f = ShowTrail()
        Assert.Equal("15 Days left to try", f.lblDayLeft.Text)
        Assert.Equal("Continue", f.llContinue.Text)
        f.Dispose()

        ' Twenty-one days is past the trial: the text changes, the link becomes Unlock and
        ' ASCExpire is set to 1.
        SetFirstRun(21)
        f = ShowTrail()
        Assert.Equal("Your trial period has elapsed.", f.lblDayLeft.Text)
        Assert.Equal("Unlock", f.llContinue.Text)
        Assert.Equal(1, CInt(RK.GetValue("ASCExpire")))
        f.Dispose()

        ' Once expired, putting the first run back does not unlock it.
        SetFirstRun(1)
        f = ShowTrail()
        Assert.Equal("Unlock", f.llContinue.Text)
    End Sub

    <Fact>
    Public Sub TrialMovedIntoTheFutureCountsAsExpired()
        ' A negative count puts the first run three days ahead.
        SetFirstRun(-3)
        Dim f As frmTrailTip = ShowTrail()
        Assert.Equal("Your trial period has elapsed.", f.lblDayLeft.Text)
    End Sub

    <Fact>
    Public Sub ContinueOpensTheMainWindowAndPurchaseTriesTheBuyLink()
        Dim f As frmTrailTip = ShowTrail()
        Assert.StartsWith("http://www.vendor.example/", ainfo.BuyNowLink)
        ' Purchase keeps the trial window open; Continue disposes it and opens the main window.
        ClickLink(f.llPurchase)
        Assert.False(f.IsDisposed)
        ClickLink(f.llContinue)
        Assert.True(f.IsDisposed)
        Assert.NotNull(OpenForm(Of frmASC)())
    End Sub

    <Fact>
    Public Sub MainWindowOpensEachTool()
        Dim f As New frmASC
        f.Show()
        f.btnJunkCleaner.PerformClick()
        f.btnRegistryCleaner.PerformClick()
        f.btnPrivacyProtector.PerformClick()
        f.btnHelpAndContact.PerformClick()
        ' Processes the pending messages so each window opened by the clicks is listed in
        ' OpenForms.
        Application.DoEvents()
        Assert.NotNull(OpenForm(Of frmJunkCleaner)())
        Assert.NotNull(OpenForm(Of frmRegistryCleaner)())
        Assert.NotNull(OpenForm(Of frmPrivacyProtector)())
        Assert.NotNull(OpenForm(Of frmHelpAndContact)())
    End Sub

    <Theory>
    <InlineData("ABCDE-FGHIJ-KLMNO-PQRST-UVWXY")>
    <InlineData("")>
    Public Sub RegistrationRefusesAWrongOrEmptyCode(ByVal code As String)
        Dim f As New frmRegister
        f.Show()
        f.txtUserName.Text = "Tester"
        f.txtCode.Text = code
        Answering("OK", Sub() f.btnOK.PerformClick())
        Assert.Equal(New String() {"The registration code is not valid."}, Shown.ToArray)
        Assert.False(blnRegistered)
        ' The code is stored as entered even though it is refused, and the window stays open.
        Assert.Equal(code, MyClsRegConfig.ReadRegConfig("Code"))
        Assert.False(f.IsDisposed)
    End Sub

    <Fact>
    Public Sub HelpAndContactShowsTheProductFadesAndOpensRegistration()
        Dim f As New frmHelpAndContact
        f.Show()
        Assert.Equal("Advanced System Cleaner 2.0.0.0" & Environment.NewLine & ainfo.Description & Environment.NewLine & ainfo.Copyright & Environment.NewLine & "Fenrinix Inc." & Environment.NewLine, f.lblSoftInfo.Text)
        ' The window fades in until its opacity reaches 1.
        WaitFor(Function() f.Opacity = 1, 5)

        ' Help, website and buy link cannot open here; the help and mail links say so.
        Answering("OK", Sub()
                            ClickLink(f.LinkLabel3)
                            ClickLink(f.llWebsite)
                            ClickLink(f.llPurchase)
                            ClickLink(f.llContact)
                        End Sub)
        ' Four links were clicked but only two messages appear.
        Assert.Equal(New String() {"Cannot open the help file!", "failed in sending email!"}, Shown.ToArray)

        Dim Opened As frmRegister = Nothing
        Dim t As New Timer With {.Interval = 50}
        AddHandler t.Tick, Sub()
                               ' The register window is recorded as soon as it is open and closed
                               ' so it does not stay behind.
                               Opened = OpenForm(Of frmRegister)()
                               If Opened IsNot Nothing Then Opened.Close()
                           End Sub
        t.Start()
        ClickLink(f.llRegister)
        t.Dispose()
        Assert.NotNull(Opened)

        f.Close()
        ' Closing fades the window to opacity 0 and disposes it.
        Assert.Equal(0.0, f.Opacity)
        Assert.True(f.IsDisposed)
    End Sub
End Class
