''' <summary>
''' OK appends a continuous script named spawn_vehicles to the end of Form1's document, after a
''' blank line. TextBox1 names the vehicle in both the health test and the recreation, and TextBox2
''' goes into sleep as typed. Cancel closes without changing Form1's text.
''' </summary>
Public Class Dialog11

    Private Sub OK_Button_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles OK_Button.Click
        Me.DialogResult = System.Windows.Forms.DialogResult.OK
        ' Once the vehicle is destroyed, waits the given ticks (30 a second) and creates it anew.
        Form1.TextBox1.Text = Form1.TextBox1.Text + vbNewLine + vbNewLine + "(script continuous spawn_vehicles" + vbNewLine + "(if (= (unit_get_health " + TextBox1.Text + ") 0)" + vbNewLine + "(begin" + vbNewLine + "(sleep " + TextBox2.Text + ")" + vbNewLine + "(object_create_anew " + TextBox1.Text + ")" + vbNewLine + ")" + vbNewLine + ")" + vbNewLine + ")"
        Me.Close()
    End Sub

    Private Sub Cancel_Button_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Cancel_Button.Click
        Me.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.Close()
    End Sub

End Class
