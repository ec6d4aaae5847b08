Imports HTCLib
Imports HaloTagConverter.DefaultNamespace

Namespace HaloTagConverter

    ''' <summary>
    ''' The window of one open map: its tags as a tree of tag classes. Selecting a tag, extracting it
    ''' (double click), marking or removing the map info tag (its menu) and dragging a tag to the
    ''' extraction queue are handed on to the main window.
    ''' </summary>
    Partial Public Class TagList
        Inherits System.Windows.Forms.Form

        Public MyMapID As Integer
        Public MapInfoID As Integer
        ''' <summary>The index of the selected tag in its map, set by the main window.</summary>
        Public TagID As Integer

        Public Event AfterSelect(ByVal sender As Object, ByVal e As TreeViewEventArgs)
        Public Event TagExtract(ByVal sender As Object, ByVal e As EventArgs)
        Public Event TagSelected(ByVal sender As Object, ByVal e As EventArgs)
        Public Event MapInfoRemoved(ByVal sender As Object, ByVal e As EventArgs)

        Public Property Sorted() As Boolean
            Get
                Return TreeView1.Sorted
            End Get
            Set(ByVal Value As Boolean)
                TreeView1.Sorted = Value
            End Set
        End Property

        Public Property ReversedTagNames() As Boolean
            Get
                Return TreeView1.IsReversed
            End Get
            Set(ByVal Value As Boolean)
                TreeView1.IsReversed = Value
            End Set
        End Property

        Public ReadOnly Property Nodes() As TreeNodeCollection
            Get
                Return TreeView1.Nodes
            End Get
        End Property

        Public Property SelectedNode() As TreeViewEX.TreeNode
            Get
                Return TreeView1.SelectedNode
            End Get
            Set(ByVal Value As TreeViewEX.TreeNode)
                TreeView1.SelectedNode = Value
            End Set
        End Property

        Public Function GetTreeView() As TreeViewEX
            Return TreeView1
        End Function

        Private Sub TreeView1_AfterSelect(ByVal sender As Object, ByVal e As TreeViewEventArgs) Handles TreeView1.AfterSelect
            RaiseEvent AfterSelect(Me, e)
        End Sub

        Private Sub TreeView1_DoubleClick(ByVal sender As Object, ByVal e As EventArgs) Handles TreeView1.DoubleClick, MenuItem1.Click
            RaiseEvent TagExtract(Me, e)
        End Sub

        Private Sub MenuItem2_Click(ByVal sender As Object, ByVal e As EventArgs) Handles MenuItem2.Click
            RaiseEvent TagSelected(Me, e)
        End Sub

        Private Sub MenuItem3_Click(ByVal sender As Object, ByVal e As EventArgs) Handles MenuItem3.Click
            MapInfoID = 0
            RaiseEvent MapInfoRemoved(Me, e)
        End Sub

        ''' <summary>
        ''' The dragged node is selected first, so the main window has set TagID to its tag. A class
        ''' node is dragged as "%HEADER%", which the queue refuses.
        ''' </summary>
        Private Sub TreeView1_ItemDrag(ByVal sender As Object, ByVal e As ItemDragEventArgs) Handles TreeView1.ItemDrag
            Dim item As New MainForm.TagQueueItem
            TreeView1.SelectedNode = e.Item
            If TreeView1.SelectedNode.Parent Is Nothing Then item.Name = "%HEADER%"
            item.TagID = TagID
            DoDragDrop(item, DragDropEffects.All)
        End Sub

    End Class

End Namespace
