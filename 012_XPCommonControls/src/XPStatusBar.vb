''' <summary>
''' StatusBar that draws its owner-drawn panels itself: the panel's text, vertically centred.
''' </summary>
Public Class XPStatusBar
    Inherits System.Windows.Forms.StatusBar

    Protected Overrides Sub OnDrawItem(ByVal sbdevent As System.Windows.Forms.StatusBarDrawItemEventArgs)
        Dim sf As New StringFormat(StringFormatFlags.NoWrap)
        sf.LineAlignment = StringAlignment.Center
        sbdevent.Graphics.DrawString(sbdevent.Panel.Text, Me.Font, SystemBrushes.ControlText, sbdevent.Bounds, sf)
        MyBase.OnDrawItem(sbdevent)
    End Sub

End Class
