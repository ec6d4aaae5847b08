Public Class Dialog21

    ' This code simply sets the DialogResult of the form based on which 
    ' button is clicked.
    Private Sub OK_Button_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles OK_Button.Click
        If String.IsNullOrEmpty(ComboBox1.Text) Then Exit Sub
        Me.DialogResult = System.Windows.Forms.DialogResult.OK
        ' Appends after a blank line, so Encounter_1 with Covenant adds (ai_allegiance Encounter_1
        ' Covenant). Both values go in unquoted, and with no team chosen nothing is appended.
        Form1.TextBox1.Text = Form1.TextBox1.Text + vbNewLine + vbNewLine + "(script startup ai_settings" + vbNewLine + "(begin" + vbNewLine + "(ai_allegiance " + TextBox1.Text + " " + ComboBox1.Text + ")" + vbNewLine + ")" + vbNewLine + ")"
        Me.Close()
    End Sub

    Private Sub Cancel_Button_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Cancel_Button.Click
        Me.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.Close()
    End Sub

End Class
