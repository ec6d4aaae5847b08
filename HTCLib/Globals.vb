''' <summary>
''' The settings the programs and libraries share.
''' </summary>
Public Class Globals

    ''' <summary>
    ''' The folder tags are extracted to; an empty name, or one that does not exist, lets the save
    ''' dialogs start where they like.
    ''' </summary>
    Public Shared DefaultTagsFolder As String = ""

End Class
