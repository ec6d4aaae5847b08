''' <summary>
''' Panel that repaints fully on resize and draws through a double buffer, so resizing does not
''' flicker.
''' </summary>
Public Class ExPanel

    Public Sub New()
        MyBase.New()

        'This call is required by the Windows Form Designer.
        InitializeComponent()

        'Add any initialization after the InitializeComponent() call
        SetStyle(ControlStyles.ResizeRedraw, True)   ' Repaint the whole control when resized
        SetStyle(ControlStyles.AllPaintingInWmPaint, True) ' Don't let WinForms erase the background
        SetStyle(ControlStyles.DoubleBuffer, True)   ' Double buffer all drawing

    End Sub

End Class
