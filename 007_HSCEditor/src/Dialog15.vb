''' <summary>
''' Appends two continuous scripts to Form1's TextBox1 for the biped named in bipedname. When that
''' biped's health equals 0, biped_death switches to the BSP typed in TextBox2 and sync recreates
''' the biped, then sleeps 30. Cancel closes with no change.
''' </summary>
Public Class Dialog15
    Private Sub OK_Button_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles OK_Button.Click
        Me.DialogResult = Windows.Forms.DialogResult.OK
        Dim biped = bipedname.Text
        ' Both text boxes are spliced in verbatim, with no quoting or validation. A name of player
        ' yields "(unit_get_health player)" in both scripts and "(object_create_anew player)".
        Form1.TextBox1.Text = Form1.TextBox1.Text + vbNewLine + vbNewLine + "(script continuous biped_death" + vbNewLine + "(if (= (unit_get_health " + bipedname.Text + ") 0)" + vbNewLine + "(begin" + vbNewLine + "(switch_bsp " + TextBox2.Text + ")" + vbNewLine + ")" + vbNewLine + ")" + vbNewLine + ")" + vbNewLine + vbNewLine + "(script continuous sync" + vbNewLine + "(if (= (unit_get_health " + bipedname.Text + ") 0)" + vbNewLine + "(begin" + vbNewLine + "(object_create_anew " + bipedname.Text + ")" + vbNewLine + "(sleep 30)" + vbNewLine + ")" + vbNewLine + ")" + vbNewLine + ")"
        Me.Close()
    End Sub

    Private Sub Cancel_Button_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Cancel_Button.Click
        Me.DialogResult = Windows.Forms.DialogResult.Cancel
        Me.Close()
    End Sub
End Class
