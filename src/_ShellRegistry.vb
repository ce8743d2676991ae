' TEMPORARY compile shell for the Registry Cleaner issue; to be replaced and deleted.
Module RegistryCleaner
    Class MyClsRegistryCleaner
        Public Shared ofrmRC As frmRegistryCleaner
        Public blnAdding As Boolean
        Public WriteOnly Property SetListViewName() As ListView
            Set(ByVal value As ListView)
            End Set
        End Property
        Sub DelListViewItem(ByVal l As ListView)
        End Sub
        Sub StartScanErrorMessage(ByVal h As String)
        End Sub
        Sub StartScanUselessUninstall()
        End Sub
        Sub StartScanErrClassAndFileRelation()
        End Sub
        Sub StartScanTypeLib()
        End Sub
        Sub StartScanCLSID()
        End Sub
        Sub StartScanUselessDll()
        End Sub
        Sub StartScanWinHelpErr()
        End Sub
        Sub StartScanStartMeunErr()
        End Sub
        Sub StartScanUselessWinColor()
        End Sub
        Sub StartScanUselessMouseShape()
        End Sub
    End Class
End Module
