''' <summary>
''' Carries a string list tag, converted into a stream, to the String List Editor.
''' </summary>
Public Class StringListEventArgs
    Inherits EventArgs

    Public FileStream As System.IO.Stream

End Class
