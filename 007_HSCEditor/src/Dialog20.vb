Public Class Dialog20

    ' This code simply sets the DialogResult of the form based on which 
    ' button is clicked.
    Private Sub OK_Button_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles OK_Button.Click
        Me.DialogResult = System.Windows.Forms.DialogResult.OK
        ' Continue wipes the main editor text through the Form1 default instance, and Cancel
        ' leaves it untouched.
        Form1.TextBox1.Text = ""
        Me.Close()
    End Sub

    Private Sub Cancel_Button_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Cancel_Button.Click
        Me.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.Close()
    End Sub

End Class
