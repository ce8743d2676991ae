' A small stand-in for a third-party TreeListView control, with only what the Privacy Protector
' uses: a ListView whose rows are groups and, under each expanded group, its entries (indented).
Imports System.Collections.ObjectModel

Namespace System.Windows.Forms

    Public Enum CheckBoxesTypes
        None
        Simple
        Recursive
    End Enum

    Public Class TreeListView
        Inherits ListView

        Private ReadOnly ObjItems As TreeListViewItemCollection
        Private CheckBoxesType As CheckBoxesTypes
        Private blnSyncing As Boolean

        Public Sub New()
            ObjItems = New TreeListViewItemCollection(Me, Nothing)
            Me.View = View.Details
        End Sub

        ''' <summary>
        ''' Recursive keeps a group and its entries together: the user checking a group checks its
        ''' entries, and a group shows checked when all its entries are.
        ''' </summary>
        Public Shadows Property CheckBoxes() As CheckBoxesTypes
            Get
                Return CheckBoxesType
            End Get
            Set(ByVal value As CheckBoxesTypes)
                CheckBoxesType = value
                MyBase.CheckBoxes = value <> CheckBoxesTypes.None
            End Set
        End Property

        ''' <summary>The groups (top-level items).</summary>
        Public Shadows ReadOnly Property Items() As TreeListViewItemCollection
            Get
                Return ObjItems
            End Get
        End Property

        ''' <summary>Every checked group and entry, in tree order, shown or not.</summary>
        Public Shadows ReadOnly Property CheckedItems() As TreeListViewItem()
            Get
                Dim lstChecked As New Collections.Generic.List(Of TreeListViewItem)
                For Each eachGroup As TreeListViewItem In ObjItems
                    If eachGroup.Checked Then lstChecked.Add(eachGroup)
                    For Each eachEntry As TreeListViewItem In eachGroup.Items
                        If eachEntry.Checked Then lstChecked.Add(eachEntry)
                    Next
                Next
                Return lstChecked.ToArray
            End Get
        End Property

        Public Sub ExpandAll()
            SetExpanded(True)
        End Sub

        Public Sub CollapseAll()
            SetExpanded(False)
        End Sub

        Private Sub SetExpanded(ByVal blnExpanded As Boolean)
            For Each eachGroup As TreeListViewItem In ObjItems
                eachGroup.blnExpanded = blnExpanded
            Next
            ShowRows()
        End Sub

        ''' <summary>Lays out the rows again: each group, then its entries when it is expanded.</summary>
        Friend Sub ShowRows()
            BeginUpdate()
            blnSyncing = True
            MyBase.Items.Clear()
            For Each eachGroup As TreeListViewItem In ObjItems
                MyBase.Items.Add(eachGroup)
                If eachGroup.blnExpanded Then
                    ' This stub lays out only two levels: each entry is indented by one step, and
                    ' the entries' own Items are never shown or walked. A real tree list view also
                    ' shows the items nested below those entries.
                    For Each eachEntry As TreeListViewItem In eachGroup.Items
                        eachEntry.IndentCount = 1
                        MyBase.Items.Add(eachEntry)
                    Next
                End If
            Next
            blnSyncing = False
            EndUpdate()
        End Sub

        Protected Overrides Sub OnItemChecked(ByVal e As ItemCheckedEventArgs)
            If CheckBoxesType = CheckBoxesTypes.Recursive AndAlso Not blnSyncing Then
                Dim ObjItem As TreeListViewItem = CType(e.Item, TreeListViewItem)
                blnSyncing = True
                If ObjItem.Parent Is Nothing Then
                    For Each eachEntry As TreeListViewItem In ObjItem.Items
                        eachEntry.Checked = ObjItem.Checked
                    Next
                Else
                    Dim blnAllChecked As Boolean = True
                    For Each eachEntry As TreeListViewItem In ObjItem.Parent.Items
                        blnAllChecked = blnAllChecked And eachEntry.Checked
                    Next
                    ObjItem.Parent.Checked = blnAllChecked
                End If
                blnSyncing = False
            End If
            MyBase.OnItemChecked(e)
        End Sub
    End Class

    Public Class TreeListViewItem
        Inherits ListViewItem

        Private ReadOnly ObjItems As TreeListViewItemCollection
        Friend ObjParent As TreeListViewItem
        Friend blnExpanded As Boolean

        Public Sub New(ByVal strText As String)
            MyBase.New(strText)
            ObjItems = New TreeListViewItemCollection(Nothing, Me)
        End Sub

        ''' <summary>The entries of a group.</summary>
        Public ReadOnly Property Items() As TreeListViewItemCollection
            Get
                Return ObjItems
            End Get
        End Property

        ''' <summary>The group of an entry; Nothing for a group.</summary>
        Public ReadOnly Property Parent() As TreeListViewItem
            Get
                Return ObjParent
            End Get
        End Property
    End Class

    Public Class TreeListViewItemCollection
        Inherits Collection(Of TreeListViewItem)

        Private ReadOnly ObjTree As TreeListView
        Private ReadOnly ObjOwner As TreeListViewItem

        Friend Sub New(ByVal tree As TreeListView, ByVal owner As TreeListViewItem)
            ObjTree = tree
            ObjOwner = owner
        End Sub

        Public Overloads Function Add(ByVal strText As String, ByVal intImageIndex As Integer) As TreeListViewItem
            Dim ObjItem As New TreeListViewItem(strText)
            ObjItem.ImageIndex = intImageIndex
            MyBase.Add(ObjItem)
            Return ObjItem
        End Function

        Protected Overrides Sub InsertItem(ByVal index As Integer, ByVal item As TreeListViewItem)
            item.ObjParent = ObjOwner
            MyBase.InsertItem(index, item)
            If ObjTree IsNot Nothing Then
                ObjTree.ShowRows()
            ElseIf ObjOwner.ListView IsNot Nothing AndAlso ObjOwner.blnExpanded Then
                CType(ObjOwner.ListView, TreeListView).ShowRows()
            End If
        End Sub
    End Class
End Namespace
