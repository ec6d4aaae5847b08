''' <summary>
''' Starts the bitmap viewer, running BitmapViewerFrm as its main window.
''' </summary>
Module Startup
    <STAThread()> Sub Main()
        Application.Run(New BitmapViewerFrm)
    End Sub
End Module
