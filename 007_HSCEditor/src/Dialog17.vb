''' <summary>
''' Opens the help item chosen in ComboBox1 when OK is pressed: a video from a fixed install folder,
''' a tutorials web page, or a new mail message, each handed to Windows Explorer. Cancel only closes
''' the dialog.
''' </summary>
Public Class Dialog17
    Private Sub OK_Button_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles OK_Button.Click
        Me.DialogResult = System.Windows.Forms.DialogResult.OK
        ' Matching uses the exact combo text, so any other text, including empty, launches
        ' nothing. Shell returns right away without waiting for explorer.
        If ComboBox1.Text = "Vehicle Teleport" Then
            Shell("explorer.exe C:\Program Files\HSC Editor\Vehicle Teleport.WMV", AppWinStyle.NormalFocus)
        End If
        If ComboBox1.Text = "Spawn and Vehicles" Then
            Shell("explorer.exe C:\Program Files\HSC Editor\Spawn and Respawn vehicles.WMV", AppWinStyle.NormalFocus)
        End If
        If ComboBox1.Text = "Cutscene Titles" Then
            Shell("explorer.exe C:\Program Files\HSC Editor\Cutscene titles.WMV", AppWinStyle.NormalFocus)
        End If
        If ComboBox1.Text = "Rider Ejection" Then
            Shell("explorer.exe C:\Program Files\HSC Editor\Rider ejection.WMV", AppWinStyle.NormalFocus)
        End If
        If ComboBox1.Text = "BSP Switching" Then
            Shell("explorer.exe C:\Program Files\HSC Editor\BSP Switching.WMV", AppWinStyle.NormalFocus)
        End If
        ' MsgBox is modal, so the page opens only after the user dismisses the message box.
        If ComboBox1.Text = "Community Tutorials" Then
            MsgBox("Tutorials FTW!!!", MsgBoxStyle.Information, "OMG!1!one!1!omg1!two!2")
            Shell("explorer.exe http://tutorials.example/tutorials/", AppWinStyle.MaximizedFocus)

        End If
        ' Passing a mailto link to explorer leaves composing the message to the system's default
        ' mail handler.
        If ComboBox1.Text = "Tutorials not helping" Then
            Shell("explorer mailto:support@mail.example", AppWinStyle.MinimizedFocus)
        End If
        ' The dialog closes after any launch, with DialogResult already set to OK.
        Me.Close()

    End Sub

    Private Sub Cancel_Button_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles Cancel_Button.Click
        Me.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.Close()

    End Sub
End Class
