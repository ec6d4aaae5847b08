Public Class Dialog22

    Private Sub OK_Button_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles OK_Button.Click
        If String.IsNullOrEmpty(ComboBox1.Text) Then Exit Sub
        Me.DialogResult = System.Windows.Forms.DialogResult.OK
        ' Shows a navpoint of the chosen type over the flag to the player team. With no type chosen
        ' nothing is appended.
        Form1.TextBox1.Text = Form1.TextBox1.Text + vbNewLine + vbNewLine + "(script startup navpoints" + vbNewLine + "(begin" + vbNewLine + "(activate_team_nav_point_flag " + ComboBox1.Text + " player " + TextBox1.Text + " 0)" + vbNewLine + ")" + vbNewLine + ")"
        Me.Close()
    End Sub

    Private Sub Cancel_Button_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Cancel_Button.Click
        Me.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.Close()
    End Sub

End Class
