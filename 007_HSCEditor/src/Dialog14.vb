''' <summary>
''' Appends a continuous script that sets rider_ejection to 1 for "On" or 0 for "Off" to the end of
''' Form1's TextBox1, preceded by a blank line, then closes with DialogResult OK. Cancel closes
''' without touching the text.
''' </summary>
Public Class Dialog14
    Private Sub OK_Button_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles OK_Button.Click
        Me.DialogResult = Windows.Forms.DialogResult.OK
        ' The match is exact and case-sensitive, so any other combo text, such as blank, still
        ' returns OK but appends nothing.
        If ComboBox1.Text = "On" Then
            Form1.TextBox1.Text = Form1.TextBox1.Text + vbNewLine + vbNewLine + "(script continuous rider_ejection" + vbNewLine + "(begin" + vbNewLine + vbTab + "(set rider_ejection 1)" + vbNewLine + "))"
        End If
        If ComboBox1.Text = "Off" Then
            Form1.TextBox1.Text = Form1.TextBox1.Text + vbNewLine + vbNewLine + "(script continuous rider_ejection" + vbNewLine + "(begin" + vbNewLine + vbTab + "(set rider_ejection 0)" + vbNewLine + "))"
        End If
        Me.Close()
    End Sub

    Private Sub Cancel_Button_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Cancel_Button.Click
        Me.DialogResult = Windows.Forms.DialogResult.Cancel
        Me.Close()
    End Sub
End Class
