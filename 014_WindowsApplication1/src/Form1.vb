''' <summary>
''' The window the program starts on. It opens the script editor (Form2), whose Back button shows
''' this window again.
''' </summary>
Public Class Form1

    Private Sub Button1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button1.Click
        Me.Hide()
        Form2.Show()
    End Sub
End Class
