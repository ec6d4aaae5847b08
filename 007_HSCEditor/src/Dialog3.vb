''' <summary>
''' A help dialog in which choosing a topic in ListBox1 shows the matching text from Topics in
''' Label2. The topic is found by position, so ListBox1 must list its topics in the same order as
''' Topics and hold no more than its six entries. OK and Cancel only set their DialogResult and
''' close the dialog.
''' </summary>
Public Class Dialog3
    ' One text for each topic in ListBox1, in the same order.
    Private ReadOnly Topics() As String = { _
        "Open reads an .hsc script into the editor. Save writes it back; the first save asks where. File > Save As writes it to another file.", _
        "Check HSC Unicode before using the Cutscene Titles, Rider Ejection and BSP Switching templates.", _
        "Each template asks for a few names and appends its script at the end of the document. New can start from a template; leaving Load template? unchecked clears the document.", _
        "Edit > Search selects the next match after the caret.", _
        "View > Opacity sets how far the window lets the desktop show through; Save opacity settings keeps the level for the next start.", _
        "Tutorials opens the video tutorials and the community pages."}

    Private Sub ListBox1_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ListBox1.SelectedIndexChanged
        Label2.Text = Topics(ListBox1.SelectedIndex)
    End Sub

    Private Sub OK_Button_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles OK_Button.Click
        Me.DialogResult = Windows.Forms.DialogResult.OK
        Me.Close()
    End Sub

    Private Sub Cancel_Button_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Cancel_Button.Click
        Me.DialogResult = Windows.Forms.DialogResult.Cancel
        Me.Close()
    End Sub
End Class
