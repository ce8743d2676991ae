''' <summary>
''' Checks the stored registration, then shows either the main form or the trial form and starts a
''' message loop tied to no form.
''' </summary>
Module Load
    Sub Main()
        MyClsRegister.Registered()

        If blnRegistered Then
            Call MyClsRegister.DelExprie()
            Dim fMain As New frmASC
            fMain.Show()
        Else
            Dim f As New frmTrailTip
            f.Show()

        End If
        Application.Run()
    End Sub

End Module
