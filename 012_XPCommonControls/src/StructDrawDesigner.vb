''' <summary>
''' Control designer that adds nothing to the base ControlDesigner behavior.
''' </summary>
Class StructDrawDesigner
    Inherits System.Windows.Forms.Design.ControlDesigner
End Class
