''' <summary>
''' The About box that MainWindow opens as About.ShowDialog(): the suite's About form (HexTools,
''' whose form is named About), under this name so that My.Forms holds a default instance of it.
''' </summary>
Public Class About
    Inherits HexTools.AboutForm
End Class
