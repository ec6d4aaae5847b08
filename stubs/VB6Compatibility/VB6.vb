' Stand-in for the members of Microsoft.VisualBasic.Compatibility.VB6 that the upgraded forms call:
' GetItemString and the menu control array ToolStripMenuItemArray (SetIndex, BeginInit, EndInit).
Imports System.ComponentModel

Namespace Microsoft.VisualBasic.Compatibility.VB6

    Public Module Support
        ''' <summary>The text of the list box item at Index.</summary>
        Public Function GetItemString(ByVal List As ListBox, ByVal Index As Integer) As String
            Return List.GetItemText(List.Items(Index))
        End Function
    End Module

    ''' <summary>A VB6 menu control array: holds its menu items by index.</summary>
    Public Class ToolStripMenuItemArray
        Inherits Component
        Implements ISupportInitialize

        Private ReadOnly Items As New Dictionary(Of Short, ToolStripMenuItem)

        Public Sub New(ByVal Container As IContainer)
            Container.Add(Me)
        End Sub

        Public Sub SetIndex(ByVal Item As ToolStripMenuItem, ByVal Index As Short)
            Items(Index) = Item
        End Sub

        Public Sub BeginInit() Implements ISupportInitialize.BeginInit
        End Sub

        Public Sub EndInit() Implements ISupportInitialize.EndInit
        End Sub
    End Class

End Namespace
