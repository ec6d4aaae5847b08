''' <summary>
''' The window for checking the tags a conversion imported; the parser shows it only when imported
''' tags are added to the tag list, which it does not do yet.
''' </summary>
Public Class fixlist
    Inherits System.Windows.Forms.Form

End Class
