''' <summary>
''' Turns a template choice into an action: on OK, the combo box text picks which helper dialog to
''' open, or for "Checkpoints" appends the call straight to Form1's text box. The checkbox gates the
''' combo box, and an unchecked box makes OK show Dialog20 as well. Cancel closes without acting.
''' </summary>
Public Class Dialog18

    Private Sub OK_Button_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles OK_Button.Click
        Me.DialogResult = System.Windows.Forms.DialogResult.OK
        ' These are separate Ifs rather than ElseIf, but the labels differ, so at most one
        ' template branch matches; text that matches none of them opens nothing.
        If ComboBox1.Text = "Vehicle Teleport" Then
            Dialog10.Show()
        End If
        If ComboBox1.Text = "Spawn Objects" Then
            Dialog12.Show()
        End If
        If ComboBox1.Text = "Spawn Vehicles" Then
            Dialog11.Show()
        End If
        If ComboBox1.Text = "Cutscenes" Then
            Dialog13.Show()
        End If
        If ComboBox1.Text = "Rider Ejection" Then
            Dialog14.Show()
        End If
        If ComboBox1.Text = "BSP switching" Then
            Dialog15.Show()
        End If
        If ComboBox1.Text = "Checkpoints" Then
            ' The two line breaks leave a blank line, so "abc" becomes "abc", an empty line, then
            ' "(game_save)".
            Form1.TextBox1.Text = Form1.TextBox1.Text & vbNewLine & vbNewLine & "(game_save)"
        End If
        If ComboBox1.Text = "AI Allegiance" Then
            Dialog21.Show()
        End If
        If ComboBox1.Text = "Navpoints" Then
            Dialog22.Show()
        End If
        ' No template chosen clears the document, once Dialog20 is confirmed.
        If ComboBox1.Text = "" Then
            Dialog20.Show()
        End If
        ' Checked last, so an unchecked box offers to empty the text whatever the branches above did.
        If CheckBox1.CheckState = CheckState.Unchecked Then
            Dialog20.Show()
        End If
        Me.Close()
    End Sub

    Private Sub Cancel_Button_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Cancel_Button.Click
        Me.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.Close()
    End Sub

    Private Sub Dialog18_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load

    End Sub

    Private Sub CheckBox1_CheckStateChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles CheckBox1.CheckStateChanged
        If CheckBox1.CheckState = CheckState.Unchecked Then
            ' Disabling keeps the combo box's text, so OK still runs a matching branch before
            ' Dialog20.
            ComboBox1.Enabled = False
        Else
            ComboBox1.Enabled = True
        End If
    End Sub
End Class
