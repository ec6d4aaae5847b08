' Text editor window built around a RichTextBox, TextBox1: menu and toolbar handlers pass editing
' commands to it, load and save its whole text through file number 1 with the VB file functions,
' print it on one page, and open other dialogs modelessly. After a successful open or save, a
' blocking loop steps ProgressBar1 and ToolStripProgressBar1 together up to ProgressBar1's
' maximum, then resets both before the status label changes. SaveFileDialog1.FileName is the
' shared state that decides whether Save asks for a path. CheckBox2 gates three template dialogs,
' and the four opacity items keep a single checked entry between them.
Imports System.Drawing.Printing

Partial Public Class Form1
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Its state gates the cutscene, rider ejection and BSP template dialogs; only Unchecked blocks
    ''' them, so Indeterminate counts as allowed.
    ''' </summary>
    Friend WithEvents CheckBox2 As System.Windows.Forms.CheckBox
    ''' <summary>
    ''' Shown or hidden by MainToolStripMenuItem's check state.
    ''' </summary>
    Friend WithEvents ToolStrip1 As System.Windows.Forms.ToolStrip
    ''' <summary>
    ''' Its Value, Minimum and Maximum drive every progress loop here; ToolStripProgressBar1 is
    ''' stepped in lockstep using this bar's bounds.
    ''' </summary>
    Friend WithEvents ProgressBar1 As System.Windows.Forms.ProgressBar
    ''' <summary>
    ''' A non-empty FileName marks a document that already has a save path, so later saves skip the
    ''' dialog.
    ''' </summary>
    Friend WithEvents SaveFileDialog1 As System.Windows.Forms.SaveFileDialog
    Friend WithEvents OpenFileDialog1 As System.Windows.Forms.OpenFileDialog
    Friend WithEvents FontDialog1 As System.Windows.Forms.FontDialog
    Friend WithEvents ToolStripSeparator1 As System.Windows.Forms.ToolStripSeparator
    ''' <summary>
    ''' This item and the next three act as one group: each click handler sets Opacity and checks
    ''' only itself.
    ''' </summary>
    Friend WithEvents TwentyfivePercent As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents fiftyPercent As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents seventyfivePercent As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents OnehundredPercent As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents TextBox1 As System.Windows.Forms.RichTextBox
    Friend WithEvents ToolStripStatusLabel1 As System.Windows.Forms.ToolStripStatusLabel
    Friend WithEvents ColorDialog As System.Windows.Forms.ColorDialog
    Friend WithEvents ToolStripProgressBar1 As System.Windows.Forms.ToolStripProgressBar
    Friend WithEvents MainToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents TemplateToolbarToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripButton2 As System.Windows.Forms.ToolStripButton
    Friend WithEvents ToolStripButton3 As System.Windows.Forms.ToolStripButton

    Private Sub SelectAllToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles SelectAllToolStripMenuItem.Click
        TextBox1.SelectAll()
    End Sub

    Private Sub UndoToolStripMenuItem1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles UndoToolStripMenuItem1.Click
        TextBox1.Undo()
    End Sub

    Private Sub RedoToolStripMenuItem1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles RedoToolStripMenuItem1.Click
        TextBox1.Redo()
    End Sub

    Private Sub CutToolStripMenuItem1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CutToolStripMenuItem1.Click
        TextBox1.Cut()
    End Sub

    Private Sub CopyToolStripMenuItem1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CopyToolStripMenuItem1.Click
        TextBox1.Copy()
    End Sub

    Private Sub PasteToolStripMenuItem1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles PasteToolStripMenuItem1.Click
        TextBox1.Paste()
    End Sub

    Private Sub SelectAllToolStripMenuItem1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles SelectAllToolStripMenuItem1.Click
        TextBox1.SelectAll()
    End Sub

    Private Sub ExitToolStripMenuItem1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ExitToolStripMenuItem1.Click
        Dialog19.Show()
    End Sub

    Private Sub SaveAsToolStripMenuItem1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles SaveAsToolStripMenuItem1.Click
        Form2.Show()
    End Sub

    Private Sub PrintToolStripMenuItem1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles PrintToolStripMenuItem1.Click
        PrintDocument1.Print()
    End Sub

    Private Sub SearchToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles SearchToolStripMenuItem.Click
        Dialog2.Show()
    End Sub

    Private Sub IndexToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles IndexToolStripMenuItem.Click
        Dialog3.Show()
    End Sub

    Private Sub NewToolStripButton_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles NewToolStripButton.Click
        Dialog18.Show()
    End Sub

    Private Sub OpenToolStripButton_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles OpenToolStripButton.Click
        ' Despite its name, this accumulates the file's text, not a path.
        Dim strfilename As String = ""
        If OpenFileDialog1.ShowDialog() <> Windows.Forms.DialogResult.OK Then Exit Sub
        ' Guards against an OK result that still carries no file name.
        If OpenFileDialog1.FileName = "" Then Exit Sub

        Try
            ' File number 1 is also used by Save; the Finally block closes it so the number is
            ' free for the next open or save.
            FileOpen(1, OpenFileDialog1.FileName, OpenMode.Input)
            Do While Not EOF(1)
                Dim strLine As String
                ' LineInput drops each line terminator, so vbNewLine is appended instead; the
                ' loaded text therefore ends with a newline even when the file did not, and an
                ' empty file gives an empty string.
                strLine = LineInput(1)
                strfilename &= strLine & vbNewLine
            Loop

            TextBox1.Text = strfilename
            ' Collapses the selection to a caret just after the first character instead of leaving
            ' the whole loaded text selected.
            TextBox1.Select(1, 0)
        Catch
            MsgBox("Error opening file.", MsgBoxStyle.Critical, "HSC Editor")
            ' Leaving here skips the progress animation and status text, but the Finally block
            ' still closes file number 1.
            Exit Sub
        Finally
            FileClose(1)
        End Try

        ' Runs on the UI thread and blocks it: each step sleeps 5 ms, so a gap of 100 between
        ' Value and Maximum takes about half a second. ToolStripProgressBar1 must allow at least
        ' the same number of steps, because its Value is raised in step.
        Do While ProgressBar1.Value < ProgressBar1.Maximum
            System.Threading.Thread.Sleep(5)
            ProgressBar1.Value += 1
            ToolStripProgressBar1.Value += 1
        Loop

        ' Both bars return to ProgressBar1's Minimum so the next animation starts from empty.
        ProgressBar1.Value = ProgressBar1.Minimum
        ToolStripProgressBar1.Value = ProgressBar1.Minimum
        ToolStripStatusLabel1.Text = "File Opened."
    End Sub

    Private Sub SaveToolStripButton_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles SaveToolStripButton.Click
        ' A path left in SaveFileDialog1 by an earlier save is reused without asking.
        If SaveFileDialog1.FileName.Length > 0 Then
            Try
                FileOpen(1, SaveFileDialog1.FileName, OpenMode.Output)
                ' Output mode replaces the file's contents; PrintLine writes the text followed by
                ' a line terminator, so the saved file ends with one more newline than the box
                ' shows.
                PrintLine(1, TextBox1.Text)
            Catch
                MsgBox("Error saving file.", MsgBoxStyle.Critical, "HSC Editor")
                Exit Sub
            Finally
                FileClose(1)
            End Try

            Do While ProgressBar1.Value < ProgressBar1.Maximum
                ' This branch sleeps 1 ms per step, so it finishes faster than the 5 ms loops
                ' after opening or a first save.
                System.Threading.Thread.Sleep(1)
                ProgressBar1.Value += 1
                ToolStripProgressBar1.Value += 1
            Loop

            ProgressBar1.Value = ProgressBar1.Minimum
            ToolStripProgressBar1.Value = ProgressBar1.Minimum
            ToolStripStatusLabel1.Text = "File saved."
        Else 'The file hasn't been saved before, we must inquire where... 
            ' Cancelling the dialog leaves FileName empty, so the next save asks again.
            If SaveFileDialog1.ShowDialog() <> Windows.Forms.DialogResult.OK Then Exit Sub
            Try
                FileOpen(1, SaveFileDialog1.FileName, OpenMode.Output)
                PrintLine(1, TextBox1.Text)
            Catch
                MsgBox("Error saving file.", MsgBoxStyle.Critical, "HSC Editor")
                Exit Sub
            Finally
                FileClose(1)
            End Try

            Do While ProgressBar1.Value < ProgressBar1.Maximum
                System.Threading.Thread.Sleep(5)
                ProgressBar1.Value += 1
                ToolStripProgressBar1.Value += 1
            Loop

            ProgressBar1.Value = ProgressBar1.Minimum
            ToolStripProgressBar1.Value = ProgressBar1.Minimum
            ToolStripStatusLabel1.Text = "File saved."
        End If
    End Sub

    Private Sub CutToolStripButton_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CutToolStripButton.Click
        TextBox1.Cut()
    End Sub

    Private Sub CopyToolStripButton_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CopyToolStripButton.Click
        TextBox1.Copy()
    End Sub

    Private Sub PasteToolStripButton_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles PasteToolStripButton.Click
        TextBox1.Paste()
    End Sub

    Private Sub TwentyfivePercent_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TwentyfivePercent.Click
        ' The item names do not match the stored values: this one sets 0.4, and the others use
        ' 0.65, 0.8 and 1.
        Opacity = 0.4
        TwentyfivePercent.Checked = True
        OnehundredPercent.Checked = False
        fiftyPercent.Checked = False
        seventyfivePercent.Checked = False
    End Sub

    Private Sub fiftyPercent_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles fiftyPercent.Click
        Opacity = 0.65
        TwentyfivePercent.Checked = False
        OnehundredPercent.Checked = False
        fiftyPercent.Checked = True
        seventyfivePercent.Checked = False
    End Sub

    Private Sub seventyfivePercent_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles seventyfivePercent.Click
        Opacity = 0.8
        TwentyfivePercent.Checked = False
        OnehundredPercent.Checked = False
        fiftyPercent.Checked = False
        seventyfivePercent.Checked = True
    End Sub

    Private Sub OnehundredPercent_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles OnehundredPercent.Click
        Opacity = 1
        TwentyfivePercent.Checked = False
        OnehundredPercent.Checked = True
        fiftyPercent.Checked = False
        seventyfivePercent.Checked = False
    End Sub


    Private Sub PrintDocument1_PrintPage(ByVal sender As System.Object, ByVal e As System.Drawing.Printing.PrintPageEventArgs) Handles PrintDocument1.PrintPage
        ' Draws only the plain Text in the box's base font, so colours and fonts applied to
        ' selections are not printed; the string wraps inside the page margins.
        e.Graphics.DrawString(TextBox1.Text, _
        TextBox1.Font, _
        Brushes.Black, New RectangleF(e.MarginBounds.Left, _
                                      e.MarginBounds.Top, _
                                      e.MarginBounds.Width, _
                                      e.MarginBounds.Height))
        ' Printing stops after one page, so text that does not fit inside the margin rectangle is
        ' not carried onto a second page.
        e.HasMorePages = False
    End Sub

    Private Sub ToolStripButton1_Click_1(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ToolStripButton1.Click
        Dialog3.Show()
    End Sub

    Private Sub ToolStripMenuItem1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ToolStripMenuItem1.Click
        ' Opens Explorer on a fixed folder path; the path is passed unquoted on the command line.
        Shell("explorer.exe C:\Program Files\Microsoft Games\Halo Custom Edition\data", AppWinStyle.NormalFocus)
    End Sub

    Private Sub CutsceneTitlesToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CutsceneTitlesToolStripMenuItem.Click
        ' The same check appears in the next two handlers; when it fails, the message box is shown
        ' and no dialog opens.
        If Me.CheckBox2.CheckState = CheckState.Unchecked Then
            MsgBox("HSC Unicode MUST be checked to write Halo Scripts!", MsgBoxStyle.Critical, "Error!")
        Else
            Dialog13.Show()
        End If
    End Sub

    Private Sub RiderEjectionToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles RiderEjectionToolStripMenuItem.Click
        If Me.CheckBox2.CheckState = CheckState.Unchecked Then
            MsgBox("HSC Unicode MUST be checked to write Halo Scripts!", MsgBoxStyle.Critical, "Error!")
        Else
            Dialog14.Show()
        End If
    End Sub

    Private Sub BSPSwitchingToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BSPSwitchingToolStripMenuItem.Click
        If Me.CheckBox2.CheckState = CheckState.Unchecked Then
            MsgBox("HSC Unicode MUST be checked to write Halo Scripts!", MsgBoxStyle.Critical, "Error!")
        Else
            Dialog15.Show()
        End If
    End Sub

    ''' <summary>
    ''' Unlike the three handlers above, this one and Button5 open their dialogs without checking
    ''' CheckBox2.
    ''' </summary>
    Private Sub CustomToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CustomToolStripMenuItem.Click
        Dialog16.Show()
    End Sub

    Private Sub Button5_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button5.Click
        Dialog17.Show()
    End Sub

    Private Sub TestProgressBarToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TestProgressBarToolStripMenuItem.Click
        ' Uses the same blocking loop as open and save, at 15 ms per step, so the message box
        ' appears only after both bars have filled and been reset.
        Do While ProgressBar1.Value < ProgressBar1.Maximum
            System.Threading.Thread.Sleep(15)
            ProgressBar1.Value += 1
            ToolStripProgressBar1.Value += 1
        Loop

        ProgressBar1.Value = ProgressBar1.Minimum
        ToolStripProgressBar1.Value = ProgressBar1.Minimum

        MsgBox("Test Succeeded. You can properly view Progress Bars!", MsgBoxStyle.Information, "Results")
    End Sub

    Private Sub FontToolStripMenuItem2_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles FontToolStripMenuItem2.Click

    End Sub

    Private Sub ColourToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ColourToolStripMenuItem.Click
        If ColorDialog.ShowDialog() = Windows.Forms.DialogResult.OK Then
            ' Applies to the current selection; with nothing selected, RichTextBox uses the colour
            ' for text typed at the caret.
            Me.TextBox1.SelectionColor = ColorDialog.Color
        End If
    End Sub

    Private Sub FontToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles FontToolStripMenuItem.Click
        If FontDialog1.ShowDialog() = Windows.Forms.DialogResult.OK Then
            ' Applies to the selection, or to new text at the caret when nothing is selected.
            TextBox1.SelectionFont = FontDialog1.Font
        End If
    End Sub

    Private Sub ShowToolbarToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)

    End Sub

    Private Sub ShowToolbarToolStripMenuItem_CheckStateChanged(ByVal sender As System.Object, ByVal e As System.EventArgs)

    End Sub

    Private Sub LoadScriptTemplatesToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles LoadScriptTemplatesToolStripMenuItem.Click

    End Sub

    Private Sub CheckpointsToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CheckpointsToolStripMenuItem.Click
        ' Appends at the end of the document, two lines below the existing text, wherever the
        ' caret is.
        TextBox1.Text &= vbNewLine & vbNewLine & "(game_save)"
    End Sub

    Private Sub AIAllegianceToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles AIAllegianceToolStripMenuItem.Click
        ' Show opens the dialog modelessly, so Form1 stays usable while it is open.
        Dialog21.Show()
    End Sub

    Private Sub NavpointsToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles NavpointsToolStripMenuItem.Click
        Dialog22.Show()
    End Sub

    Private Sub MainToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)

    End Sub

    Private Sub MainToolStripMenuItem_CheckStateChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MainToolStripMenuItem.CheckStateChanged
        ' Only Unchecked hides the toolbar; Checked and Indeterminate both show it.
        If MainToolStripMenuItem.CheckState = CheckState.Unchecked Then
            ToolStrip1.Visible = False
        Else
            ToolStrip1.Visible = True
        End If
    End Sub

    Private Sub TemplateToolbarToolStripMenuItem_CheckStateChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TemplateToolbarToolStripMenuItem.CheckStateChanged
        ' The two template buttons and their separator are hidden and shown together, so the
        ' separator never stands alone.
        If TemplateToolbarToolStripMenuItem.CheckState = CheckState.Unchecked Then
            ToolStripButton2.Visible = False
            ToolStripSeparator1.Visible = False
            ToolStripButton3.Visible = False
        Else
            ToolStripButton2.Visible = True
            ToolStripButton3.Visible = True
            ToolStripSeparator1.Visible = True
        End If
    End Sub

    Private Sub ToolStripButton2_Click_1(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ToolStripButton2.Click
        Dialog23.Show()
    End Sub

    Private Sub ToolStripButton3_Click_1(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ToolStripButton3.Click
        ' Opens the same dialog as Button5.
        Dialog17.Show()
    End Sub

    Private Sub SaveOpacitySettingsToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles SaveOpacitySettingsToolStripMenuItem.Click
        ' Opacity is a Double, so CSng narrows it to Single; a value such as 0.65 is stored as the
        ' nearest Single.
        My.Settings.Opacity_settings = CSng(Opacity)
    End Sub
End Class
