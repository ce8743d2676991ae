' TEMPORARY compile shell for the Privacy Protector issue; to be replaced and deleted.
Namespace Global.System.Windows.Forms
    Public Enum CheckBoxesTypes
        None
        Simple
        Recursive
    End Enum
    Public Class TreeListView
        Inherits ListView
        Public Shadows Property CheckBoxes As CheckBoxesTypes
        Public Shadows ReadOnly Property Items As New TreeListViewItemCollection
        Public Shadows ReadOnly Property CheckedItems As TreeListViewItem()
            Get
                Return New TreeListViewItem() {}
            End Get
        End Property
        Public Sub ExpandAll()
        End Sub
        Public Sub CollapseAll()
        End Sub
    End Class
    Public Class TreeListViewItemCollection
        Inherits Collections.Generic.List(Of TreeListViewItem)
        Public Overloads Sub Add(ByVal t As String, ByVal i As Integer)
        End Sub
    End Class
    Public Class TreeListViewItem
        Inherits ListViewItem
        Public Sub New(ByVal t As String)
            MyBase.New(t)
        End Sub
        Public ReadOnly Property Items As New TreeListViewItemCollection
        Public ReadOnly Property Parent As TreeListViewItem
    End Class
End Namespace
Class MyClsPrivacyProtector
    Public Property Item(ByVal s As String) As Boolean
        Get
        End Get
        Set(ByVal value As Boolean)
        End Set
    End Property
    Sub OpenSaveMRU() : End Sub
    Sub delCommonDialogs() : End Sub
    Sub RemoveLastKey() : End Sub
    Sub DelTrayNotify() : End Sub
    Sub delExplorerRegistryStreams() : End Sub
    Sub ClearClipboard() : End Sub
    Sub CleanRecyle() : End Sub
    Sub RecentDoc() : End Sub
    Sub RunMRU() : End Sub
    Sub Search() : End Sub
    Sub delSMOftenUseLNK() : End Sub
    Sub TypeURLs() : End Sub
    Sub DelCookies() : End Sub
    Sub IEHistroy() : End Sub
    Sub IECache() : End Sub
    Sub delFavHistory() : End Sub
    Sub MapNetworkDrive() : End Sub
    Sub MediaPlayer() : End Sub
    Sub WinRAR() : End Sub
    Sub Paint() : End Sub
    Sub ClearGoogle() : End Sub
    Sub ClearOffice() : End Sub
End Class
Partial Class frmPrivacyProtector
    Private Sub frmPrivacyProtector_Closed(ByVal sender As Object, ByVal e As EventArgs)
    End Sub
End Class
