''' <summary>
''' The check box that sits among the owner-drawn controls; it draws as the standard CheckBox.
''' </summary>
Public Class OwnerCheckbox
    Inherits System.Windows.Forms.CheckBox

End Class
