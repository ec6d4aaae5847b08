''' <summary>
''' OK appends a startup script named spawn_objects, after a blank line, holding one object_create
''' of the name typed in TextBox1. Cancel closes and leaves Form1's document unchanged.
''' </summary>
Public Class Dialog12

    Private Sub OK_Button_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles OK_Button.Click
        Me.DialogResult = System.Windows.Forms.DialogResult.OK
        ' Creates the named object when the map starts.
        Form1.TextBox1.Text = Form1.TextBox1.Text + vbNewLine + vbNewLine + "(script startup spawn_objects" + vbNewLine + "(begin" + vbNewLine + "(object_create " + TextBox1.Text + ")" + vbNewLine + ")" + vbNewLine + ")"
        Me.Close()
    End Sub

    Private Sub Cancel_Button_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Cancel_Button.Click
        Me.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.Close()
    End Sub

End Class
