Imports System.Reflection

<Assembly: CollectionBehavior(DisableTestParallelization:=True)>

''' <summary>
''' Drives the program's forms as a user would: clicks, pumping messages, and answering the
''' message boxes that a click shows.
''' </summary>
Module UI
    Public ReadOnly Shown As New List(Of String)
    Private Answer As String = "OK"

    ''' <summary>
    ''' Runs the action; every message box it shows is recorded in Shown and answered with the
    ''' button whose text is given ("OK", "Yes", "No").
    ''' </summary>
    Public Sub Answering(ByVal answerText As String, ByVal action As Action)
        Shown.Clear()
        Answer = answerText
        Dim t As New Timer With {.Interval = 50}
        AddHandler t.Tick, AddressOf CloseMessageBoxes
        t.Start()
        Try
            action()
        Finally
            t.Stop()
            t.Dispose()
        End Try
    End Sub

    Private Sub CloseMessageBoxes(ByVal sender As Object, ByVal e As EventArgs)
        For Each f As Form In New List(Of Form)(Application.OpenForms.Cast(Of Form))
            If f.GetType.Name <> "MessageBoxForm" OrElse Not f.Visible Then Continue For
            Dim fld As FieldInfo = f.GetType.GetField("msgbox_text", BindingFlags.NonPublic Or BindingFlags.Instance)
            Shown.Add(CStr(fld.GetValue(f)))
            For Each c As Control In f.Controls
                If TypeOf c Is Button AndAlso c.Text.Replace("&", "") = Answer Then
                    CType(c, Button).PerformClick()
                    Exit For
                End If
            Next
        Next
    End Sub

    ''' <summary>
    ''' Pumps messages without a pause, as the program's message loop does, until the condition
    ''' holds, or fails after the given seconds.
    ''' </summary>
    Public Sub WaitFor(ByVal condition As Func(Of Boolean), Optional ByVal seconds As Integer = 20)
        Dim limit As Date = Now.AddSeconds(seconds)
        Do Until condition()
            If Now > limit Then Throw New TimeoutException("condition not met")
            Application.DoEvents()
            Threading.Thread.Sleep(0)
        Loop
    End Sub

    ''' <summary>
    ''' Clicks the stop button 300 ms after the scan is under way, queued behind the rows of the
    ''' scan as a user's click is, and waits until the form's scan thread has ended.
    ''' </summary>
    Public Sub StopWhenUnderWay(ByVal f As Form, ByVal underWay As Func(Of Boolean), ByVal stopButton As Button)
        Threading.Tasks.Task.Run(Sub()
                                     Do Until underWay() : Threading.Thread.Sleep(1) : Loop
                                     Threading.Thread.Sleep(300)
                                     f.BeginInvoke(New MethodInvoker(AddressOf stopButton.PerformClick))
                                 End Sub)
        WaitFor(Function() Not Field(Of Threading.Thread)(f, "ScanThread").IsAlive)
        Threading.Thread.Sleep(200)
        Application.DoEvents()
    End Sub

    ''' <summary>Gets a private or friend member of a form, such as a control or a field.</summary>
    Public Function Field(Of T)(ByVal owner As Object, ByVal name As String) As T
        Dim tp As Type = owner.GetType
        Do
            Dim p As PropertyInfo = tp.GetProperty(name, BindingFlags.NonPublic Or BindingFlags.Public Or BindingFlags.Instance Or BindingFlags.DeclaredOnly)
            If p IsNot Nothing Then Return CType(p.GetValue(owner), T)
            Dim f As FieldInfo = tp.GetField(name, BindingFlags.NonPublic Or BindingFlags.Public Or BindingFlags.Instance Or BindingFlags.DeclaredOnly)
            If f IsNot Nothing Then Return CType(f.GetValue(owner), T)
            tp = tp.BaseType
        Loop
    End Function

    ''' <summary>Clicks a LinkLabel as the user does.</summary>
    Public Sub ClickLink(ByVal link As LinkLabel)
        GetType(LinkLabel).GetMethod("OnLinkClicked", BindingFlags.NonPublic Or BindingFlags.Instance).Invoke(link, New Object() {New LinkLabelLinkClickedEventArgs(link.Links(0))})
    End Sub
End Module
