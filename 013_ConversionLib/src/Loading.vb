''' <summary>
''' The window shown while a tag is converted; ExtractionText tells the step.
''' </summary>
Public Class Loading
    Inherits CompleteForm

    Public Sub New()
        MyBase.New()
        Me.Text = "Converting"
        Me.OwnerButton1.Visible = False
    End Sub

End Class
