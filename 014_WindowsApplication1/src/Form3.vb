''' <summary>
''' The program's third window. Only Form2's Exit refers to it, to close it; nothing here shows it.
''' </summary>
Public Class Form3
    Inherits System.Windows.Forms.Form
End Class
