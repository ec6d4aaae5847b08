''' <summary>
''' OK appends a continuous script named vehicle_teleport to the end of Form1's document, after a
''' blank line. TextBox1 is used twice (in the volume test and the teleport), TextBox2 names the
''' volume and TextBox3 the flag, all inserted as typed. Cancel closes without changing Form1.
''' </summary>
Public Class Dialog10

    Private Sub OK_Button_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles OK_Button.Click
        Me.DialogResult = System.Windows.Forms.DialogResult.OK
        ' Teleports the vehicle to the flag whenever it is inside the trigger volume.
        Form1.TextBox1.Text = Form1.TextBox1.Text + vbNewLine + vbNewLine + "(script continuous vehicle_teleport" + vbNewLine + "(if (volume_test_object " + TextBox2.Text + " " + TextBox1.Text + ")" + vbNewLine + "(begin" + vbNewLine + "(object_teleport " + TextBox1.Text + " " + TextBox3.Text + ")" + vbNewLine + ")" + vbNewLine + ")" + vbNewLine + ")"
        Me.Close()
    End Sub

    Private Sub Cancel_Button_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Cancel_Button.Click
        Me.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.Close()
    End Sub

End Class
