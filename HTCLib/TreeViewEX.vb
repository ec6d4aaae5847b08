''' <summary>
''' The tree of a map's tags: a node for each tag class with a node for each of its tags below it.
''' Each node carries a key and a value beside its text (a class node its code and name, a tag
''' node its ID); IsReversed tells that class nodes show their name before their code.
''' </summary>
Public Class TreeViewEX
    Inherits System.Windows.Forms.TreeView

    Public IsReversed As Boolean

    Public Class TreeNode
        Inherits System.Windows.Forms.TreeNode

        Public NodeKey As Object
        Public NodeValue As Object
    End Class

End Class
