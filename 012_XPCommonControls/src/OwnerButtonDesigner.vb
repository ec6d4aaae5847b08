''' <summary>
''' Repaints the button on the design surface whenever the mouse enters or leaves it.
''' </summary>
Friend Class OwnerButtonDesigner
    Inherits System.Windows.Forms.Design.ControlDesigner

    Protected Overrides Sub OnMouseEnter()

        Me.Control.Invalidate()

    End Sub

    Protected Overrides Sub OnMouseLeave()
        Me.Control.Invalidate()
    End Sub
End Class
