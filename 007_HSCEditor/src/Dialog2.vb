Public Class Dialog2
    ''' <summary>
    ''' Searches on from the end of the current selection, so each click selects the next match.
    ''' </summary>
    Private Sub OK_Button_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles OK_Button.Click
        Dim found As Integer = Form1.TextBox1.Find(TextBox1.Text, Form1.TextBox1.SelectionStart + Form1.TextBox1.SelectionLength, RichTextBoxFinds.None)
        If found < 0 Then
            MsgBox("""" + TextBox1.Text + """ was not found.", MsgBoxStyle.Information, "Search")
        Else
            Form1.TextBox1.Select(found, TextBox1.Text.Length)
        End If
    End Sub

    Private Sub Cancel_Button_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Cancel_Button.Click
        Me.DialogResult = Windows.Forms.DialogResult.Cancel
        Me.Close()
    End Sub
End Class
