' Partial StructDraw user control holding two nested types: Struct, a Data node with an ordered
' Children list, and Data_RawData, a leaf node with a type string and an optional attribute type.
' Insert and Remove(Data) rewrite every child's OldParentChildIndex to its current position.
' Remove(Integer) and Remove(Data, False) leave those indexes unchanged.
Partial Public Class StructDraw
    Inherits System.Windows.Forms.UserControl

    Partial Public Class Struct
        Inherits Data


        ''' <summary>
        ''' Every element of the list must be a Data object, or the For Each conversion throws
        ''' InvalidCastException.
        ''' </summary>
        Public Sub Add(ByVal Collection As ArrayList)
            For Each obj As Data In Collection
                Add(obj)
            Next
        End Sub

        Public Sub Insert(ByVal Index As Integer, ByRef Data As Data)
            Children.Insert(Index, Data)
            Data.OldParent = Me
            For Each d As Data In Children
                ' IndexOf returns the first match, so if the same child appears twice, both
                ' entries record the first position.
                d.OldParentChildIndex = Children.IndexOf(d)
            Next
        End Sub

        Public Sub Remove(ByVal Index As Integer)
            Children.RemoveAt(Index)
        End Sub

        Public Sub Remove(ByVal Data As Data, Optional ByVal Resort As Boolean = True)
            Children.Remove(Data)
            If Resort Then
                For Each d As Data In Children
                    d.OldParentChildIndex = Children.IndexOf(d)
                Next
            End If
        End Sub

        Public Overrides Sub ResetBounds()
            Me.Bounds.X = 8
            Me.Bounds.Y = 8
            Me.Bounds.Width = 600
            Me.Bounds.Height = 28
        End Sub
    End Class
    Public Class Data_RawData
        Inherits Data

        ''' <summary>
        ''' HasAttrType becomes True whenever any non-Nothing AttrType is passed, and an empty
        ''' string counts.
        ''' </summary>
        Public [Type], AttrType As String, HasAttrType As Boolean = False

        Public Sub New(ByVal Offset As String, ByVal Type As String, Optional ByVal AttrType As String = Nothing)
            MyBase.New(Offset)
            Name = "RawData"
            ClassName = "RawData"
            BaseClassName = "RawData"
            Me.Type = Type
            If AttrType IsNot Nothing Then
                HasAttrType = True
                Me.AttrType = AttrType
            End If

        End Sub
    End Class


End Class
