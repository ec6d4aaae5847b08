''' <summary>The preview window; BitmapViewerFrm sizes it to the bitmap and sets its image.</summary>
Friend Class Bitmapview
    Inherits System.Windows.Forms.Form

    Friend WithEvents BitmapViewBox As New PictureBox With {.Location = New Point(12, 12)}

    Public Sub New()
        BackColor = Color.Black
        Text = "Bitmap View"
        Controls.Add(BitmapViewBox)
    End Sub
End Class
