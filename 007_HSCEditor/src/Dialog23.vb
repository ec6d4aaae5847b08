Public Class Dialog23
    ''' <summary>
    ''' Lists the items of Form1's Templates menu; OK runs the chosen item as if it was clicked
    ''' there, so the same checks and dialogs apply.
    ''' </summary>
    Private Sub Dialog23_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        For Each item As ToolStripItem In Form1.LoadScriptTemplatesToolStripMenuItem.DropDownItems
            ComboBox1.Items.Add(item.Text)
        Next
    End Sub

    Private Sub OK_Button_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles OK_Button.Click
        Me.DialogResult = System.Windows.Forms.DialogResult.OK
        If ComboBox1.SelectedIndex >= 0 Then
            Form1.LoadScriptTemplatesToolStripMenuItem.DropDownItems(ComboBox1.SelectedIndex).PerformClick()
        End If
        Me.Close()
    End Sub

    Private Sub Cancel_Button_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Cancel_Button.Click
        Me.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.Close()
    End Sub

End Class
