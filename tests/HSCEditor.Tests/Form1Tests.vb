' Runs the editor's commands through Form1's default instance. Each test clicks menu items,
' toolbar buttons and dialog buttons with PerformClick, then checks the text box, status label,
' files or settings that result. The constructor resets the document and CheckBox2 before each
' test, because the instance can carry them over from the previous one. Windows shown modally are
' answered by ModalAnswer, whose timer clicks a named button while the opening click waits;
' non-modal dialogs from MyProject.Forms are clicked directly. Printing and shell launches are
' checked by what they leave behind: a PDF read back with gs, and a log file that the explorer
' program on PATH writes.
Imports System.IO
Imports HSC_Editor
Imports HSC_Editor.My
Imports Xunit

' The jobs of the HSC Editor, run through Form1's own default instance, as the program starts it.
Public Class Form1Tests
    Implements IDisposable

    ''' <summary>
    ''' Each test instance gets a GUID-named folder under the temp path, so its files never meet
    ''' another test's; New creates it and Dispose removes it with everything inside.
    ''' </summary>
    Private ReadOnly Folder As String = Path.Combine(Path.GetTempPath(), "hsc-" & Guid.NewGuid().ToString("N"))
    ''' <summary>
    ''' Read once per test instance from the My.Forms default-instance property, which creates a new
    ''' form when the previous one was disposed, so tests after the Exit test still get a live
    ''' editor.
    ''' </summary>
    Private ReadOnly Editor As Form1 = MyProject.Forms.Form1

    Public Sub New()
        Directory.CreateDirectory(Folder)
        ' Shown before each test, as the program shows it. Then the document is emptied and
        ' CheckBox2 cleared, because the same instance can come back with the previous test's text
        ' and the template check box still ticked.
        Editor.Show()
        Editor.TextBox1.Text = ""
        Editor.CheckBox2.Checked = False
    End Sub

    Public Sub Dispose() Implements IDisposable.Dispose
        ' Only the temp folder goes; the editor form stays for the next test's default instance.
        Directory.Delete(Folder, True)
    End Sub

    ' The document with its line breaks as plain LF.
    Private Function Script() As String
        ' Stripping CR makes the comparisons independent of whether the editor put CR LF or LF
        ' between lines.
        Return Editor.TextBox1.Text.Replace(vbCr, "")
    End Function

    <Fact>
    Public Sub Open_ReadsTheFileLineByLine()
        Dim file = Path.Combine(Folder, "a.hsc")
        ' The file is written with LF only and no final break. The expected text below ends with
        ' an extra LF, which shows that the editor adds a break after every line it reads, the
        ' last one included.
        IO.File.WriteAllText(file, "(script startup a" & vbLf & "(game_save))")
        Editor.OpenFileDialog1.FileName = file
        ' The open command shows OpenFileDialog1 modally; ModalAnswer clicks its Open button, so
        ' the FileName set just above is the file read.
        Using New ModalAnswer("Open")
            Editor.OpenToolStripButton.PerformClick()
        End Using
        Assert.Equal("(script startup a" & vbLf & "(game_save))" & vbLf, Script())
        Assert.Equal("File Opened.", Editor.ToolStripStatusLabel1.Text)

        ' Cancelling a later open keeps the document as it was edited.
        Editor.TextBox1.AppendText("(sleep 30)")
        ' Cancel on the same dialog must leave the document, appended line included, exactly as
        ' edited.
        Using New ModalAnswer("Cancel")
            Editor.OpenToolStripButton.PerformClick()
        End Using
        Assert.Equal("(script startup a" & vbLf & "(game_save))" & vbLf & "(sleep 30)", Script())
    End Sub

    <Fact>
    Public Sub Save_AsksForAPathOnce_ThenReusesIt()
        Dim file = Path.Combine(Folder, "b.hsc")
        ' An empty FileName marks a document that was never saved, so the first save has to show
        ' the file dialog.
        Editor.SaveFileDialog1.FileName = ""
        Editor.ToolStripStatusLabel1.Text = ""
        Using answer As New ModalAnswer("Cancel")
            Editor.SaveToolStripButton.PerformClick()
            ' The file dialog was asked, and cancelling it shows no error and saves nothing.
            Assert.NotEmpty(answer.Captions)
            ' The editor's error box is captioned HSC Editor. Its absence means the cancelled
            ' dialog was not treated as a failed save.
            Assert.DoesNotContain("HSC Editor", answer.Captions)
        End Using
        Assert.Equal("", Editor.ToolStripStatusLabel1.Text)

        Editor.SaveFileDialog1.FileName = file
        Editor.TextBox1.Text = "(game_save)"
        ' With a path known, Save writes straight away and no modal window appears, so Captions
        ' stays empty and the Cancel reply is never used.
        Using answer As New ModalAnswer("Cancel")
            Editor.SaveToolStripButton.PerformClick()
            Assert.Empty(answer.Captions)
        End Using
        ' The saved text ends with CR LF, so the editor writes each line with a line ending, the
        ' last one too.
        Assert.Equal("(game_save)" & vbCrLf, IO.File.ReadAllText(file))
        Assert.Equal("File saved.", Editor.ToolStripStatusLabel1.Text)

        ' A path that cannot be written is reported, not called saved, and the next save still works.
        Editor.SaveFileDialog1.FileName = Folder
        Editor.ToolStripStatusLabel1.Text = ""
        ' A directory cannot be written as a file, so the save fails. The HSC Editor error box is
        ' answered with OK, and the status label must stay empty.
        Using answer As New ModalAnswer("OK")
            Editor.SaveToolStripButton.PerformClick()
            Assert.Contains("HSC Editor", answer.Captions)
        End Using
        Assert.Equal("", Editor.ToolStripStatusLabel1.Text)
        Editor.SaveFileDialog1.FileName = file
        ' No ModalAnswer here: a working path must save without showing any window, otherwise the
        ' click would block the test.
        Editor.SaveToolStripButton.PerformClick()
        Assert.Equal("File saved.", Editor.ToolStripStatusLabel1.Text)
    End Sub

    <Fact>
    Public Sub SaveAs_WritesTheNewFile_AndLaterSavesGoThere()
        Dim file = Path.Combine(Folder, "c.hsc")
        Editor.TextBox1.Text = "(sleep 30)"
        ' Save As shows Form2 without blocking, since the click returns, so the path is typed into
        ' its text box and OK is clicked directly.
        Editor.SaveAsToolStripMenuItem1.PerformClick()
        MyProject.Forms.Form2.TextBox1.Text = file
        MyProject.Forms.Form2.OK_Button.PerformClick()
        Assert.Equal("(sleep 30)" & vbCrLf, IO.File.ReadAllText(file))
        ' Save As also stores the path in SaveFileDialog1.FileName, which is what lets a later
        ' plain Save skip the dialog.
        Assert.Equal(file, Editor.SaveFileDialog1.FileName)
    End Sub

    <Fact>
    Public Sub Print_SendsTheScriptToTheDefaultPrinter()
        ' The default printer, cups-pdf, writes each job as a PDF into PDF/ in the home that /etc/passwd gives the user.
        Dim pdfs = Path.Combine(IO.File.ReadAllLines("/etc/passwd").Select(Function(l) l.Split(":"c)).First(Function(f) f(0) = Environment.UserName)(5), "PDF")
        ' PDFs that existed before printing are excluded below, so only this job's output is read.
        Dim before = If(Directory.Exists(pdfs), Directory.GetFiles(pdfs), {})
        Editor.TextBox1.Text = "(script startup intro" & vbLf & "(game_save))"
        ' The left margin is narrow and the top one wide, so the text starts near the left edge, well down the page.
        Editor.PrintDocument1.DefaultPageSettings.Margins = New Printing.Margins(40, 100, 300, 100)
        Editor.PrintToolStripMenuItem1.PerformClick()
        Dim page = ""
        Dim box = ""
        ' The PDF appears some time after the click returns, so the folder is polled up to 300
        ' times at 200 ms, about a minute.
        For i = 1 To 300
            For Each pdf In If(Directory.Exists(pdfs), Directory.GetFiles(pdfs), {}).Except(before)
                ' gs's txtwrite device prints the page's text to standard output, while the bbox
                ' device reports the marks' bounding box on standard error, hence the two
                ' different redirects.
                Dim gs = Process.Start(New ProcessStartInfo("gs", "-q -dNOPAUSE -dBATCH -sDEVICE=txtwrite -sOutputFile=- """ & pdf & """") With {.UseShellExecute = False, .RedirectStandardOutput = True})
                page = gs.StandardOutput.ReadToEnd()
                gs.WaitForExit()
                gs = Process.Start(New ProcessStartInfo("gs", "-q -dNOPAUSE -dBATCH -sDEVICE=bbox """ & pdf & """") With {.UseShellExecute = False, .RedirectStandardError = True})
                box = gs.StandardError.ReadToEnd()
                gs.WaitForExit()
            Next
            ' The loop waits for the closing line, not just any text, so a PDF still being written
            ' is not taken as the result.
            If page.Contains("(game_save))") Then Exit For
            Threading.Thread.Sleep(200)
        Next
        Assert.Contains("(script startup intro", page)
        Assert.Contains("(game_save))", page)
        ' The marks' box, in points from the bottom left of the A4 page: left, bottom, right, top.
        Dim marks = box.Split(vbLf(0)).First(Function(l) l.StartsWith("%%BoundingBox:")).Split(" "c).Skip(1).Select(Function(v) CInt(v)).ToArray()
        Assert.InRange(marks(0), 30, 60)
        ' 842 points is the page height, so 842 minus the top coordinate is the first line's
        ' distance from the top edge. With a 216-point top margin it must fall between 200 and
        ' 310.
        Assert.InRange(842 - marks(3), 200, 310)
    End Sub

    <Fact>
    Public Sub Search_SelectsEachMatchInTurn_ThenSaysNotFound()
        Editor.TextBox1.Text = "(sleep 30)(sleep 60)"
        ' The caret starts at 0, so the first match found is the first in the text.
        Editor.TextBox1.Select(0, 0)
        ' The search dialog (Dialog2) stays open between clicks; each OK continues searching after
        ' the current selection.
        Editor.SearchToolStripMenuItem.PerformClick()
        Dim search = MyProject.Forms.Dialog2
        search.TextBox1.Text = "sleep"
        search.OK_Button.PerformClick()
        ' In "(sleep 30)(sleep 60)" the first "sleep" starts at index 1, after the parenthesis.
        ' The second group opens at 10, so its "sleep" is at 11.
        Assert.Equal(1, Editor.TextBox1.SelectionStart)
        Assert.Equal("sleep", Editor.TextBox1.SelectedText)
        search.OK_Button.PerformClick()
        Assert.Equal(11, Editor.TextBox1.SelectionStart)
        ' A third OK finds nothing further and shows a message box captioned Search, which
        ' ModalAnswer closes with OK.
        Using answer As New ModalAnswer("OK")
            search.OK_Button.PerformClick()
            Assert.Contains("Search", answer.Captions)
        End Using
        ' The dialog is closed so it does not stay open for later tests.
        search.Cancel_Button.PerformClick()
    End Sub

    <Fact>
    Public Sub EditCommands_FromMenuAndToolbar()
        ' Pasting on Mono ends the pasted text with a line break, hence TrimEnd.
        Editor.TextBox1.Text = "abc"
        ' Menu and toolbar versions of each command are used in turn, so both sets of items are
        ' exercised.
        Editor.SelectAllToolStripMenuItem1.PerformClick()
        Assert.Equal(3, Editor.TextBox1.SelectionLength)
        Editor.TextBox1.Select(0, 1)
        Editor.CutToolStripMenuItem1.PerformClick()
        Assert.Equal("bc", Editor.TextBox1.Text)
        ' Undo brings back the cut "a" and Redo removes it again.
        Editor.UndoToolStripMenuItem1.PerformClick()
        Assert.Equal("abc", Editor.TextBox1.Text)
        Editor.RedoToolStripMenuItem1.PerformClick()
        Assert.Equal("bc", Editor.TextBox1.Text)
        Editor.SelectAllToolStripMenuItem.PerformClick()
        ' Cutting everything puts "bc" on the clipboard for the toolbar paste that follows.
        Editor.CutToolStripButton.PerformClick()
        Assert.Equal("", Editor.TextBox1.Text)
        Editor.PasteToolStripButton.PerformClick()
        Assert.Equal("bc", Editor.TextBox1.Text.TrimEnd())
        Editor.TextBox1.Text = "xyz"
        Editor.TextBox1.Select(1, 1)
        Editor.CopyToolStripButton.PerformClick()
        ' The caret at index 3 (the end) makes the paste append the copied "y", giving xyzy. The
        ' next copy takes "x" from index 0 and pastes it at 4, giving xyzyx.
        Editor.TextBox1.Select(3, 0)
        Editor.PasteToolStripMenuItem1.PerformClick()
        Assert.Equal("xyzy", Editor.TextBox1.Text.TrimEnd())
        Editor.TextBox1.Select(0, 1)
        Editor.CopyToolStripMenuItem1.PerformClick()
        Editor.TextBox1.Select(4, 0)
        Editor.PasteToolStripButton.PerformClick()
        Assert.Equal("xyzyx", Editor.TextBox1.Text.TrimEnd())
    End Sub

    <Fact>
    Public Sub FontAndColour_ApplyToTheSelectionOnly()
        Editor.TextBox1.Text = "abc"
        Editor.TextBox1.Select(0, 1)
        ' The colour and font are preset in the dialogs; ModalAnswer only clicks OK, so the
        ' dialogs hand back these values.
        Editor.ColorDialog.Color = Color.Red
        Editor.FontDialog1.Font = New Font(FontFamily.GenericMonospace, 14)
        Using New ModalAnswer("OK")
            ' Both commands run inside one ModalAnswer, each of their dialogs answered in turn.
            Editor.ColourToolStripMenuItem.PerformClick()
            Editor.FontToolStripMenuItem.PerformClick()
        End Using
        ' Selecting the first character again reads back the formatting applied to it.
        Editor.TextBox1.Select(0, 1)
        Assert.Equal(Color.Red.ToArgb(), Editor.TextBox1.SelectionColor.ToArgb())
        Assert.Equal(14, Editor.TextBox1.SelectionFont.Size, 0)
        ' Index 2 ("c") was outside the selection, so it must not have turned red.
        Editor.TextBox1.Select(2, 1)
        Assert.NotEqual(Color.Red.ToArgb(), Editor.TextBox1.SelectionColor.ToArgb())
    End Sub

    <Fact>
    Public Sub Opacity_PresetsCustomAndSavedSetting()
        ' TwentyfivePercent sets Opacity to 0.4 and seventyfivePercent to 0.8. The clicked item
        ' gets the check mark and the others checked here lose theirs.
        Editor.TwentyfivePercent.PerformClick()
        Assert.Equal(0.4, Editor.Opacity, 2)
        Assert.True(Editor.TwentyfivePercent.Checked)
        Assert.False(Editor.OnehundredPercent.Checked)
        Editor.seventyfivePercent.PerformClick()
        Assert.Equal(0.8, Editor.Opacity, 2)
        Assert.False(Editor.TwentyfivePercent.Checked)
        Editor.SaveOpacitySettingsToolStripMenuItem.PerformClick()
        ' The Save item stores the current opacity, 0.8 as a Single, in the Opacity_settings user
        ' setting.
        Assert.Equal(0.8!, MySettings.Default.Opacity_settings)
        ' The saved level is what a new editor window starts with.
        Using window As New Form1
            window.Show()
            Assert.Equal(0.8, window.Opacity, 2)
        End Using
        ' Set back to fully opaque so later tests and new windows start from 1.
        MySettings.Default.Opacity_settings = 1

        ' Custom opens Dialog16 and shows the window fully opaque, with the 100% item unchecked
        ' while the dialog is open; its Cancel puts that check back.
        Editor.CustomToolStripMenuItem.PerformClick()
        Assert.Equal(1.0, Editor.Opacity, 2)
        Assert.False(Editor.OnehundredPercent.Checked)
        MyProject.Forms.Dialog16.Cancel_Button.PerformClick()
        Assert.True(Editor.OnehundredPercent.Checked)
    End Sub

    <Fact>
    Public Sub Templates_AreRefusedWhileHscUnicodeIsUnchecked()
        ' With CheckBox2 cleared in New, each template command shows an error box instead of its
        ' dialog. Distinct reduces the three captions to the single "Error!".
        Using answer As New ModalAnswer("OK")
            Editor.CutsceneTitlesToolStripMenuItem.PerformClick()
            Editor.RiderEjectionToolStripMenuItem.PerformClick()
            Editor.BSPSwitchingToolStripMenuItem.PerformClick()
            Assert.Equal({"Error!"}, answer.Captions.Distinct())
        End Using
        ' None of the three template dialogs may have been opened.
        Assert.DoesNotContain(Application.OpenForms.Cast(Of Form)(), Function(f) TypeOf f Is Dialog13 OrElse TypeOf f Is Dialog14 OrElse TypeOf f Is Dialog15)
    End Sub

    <Fact>
    Public Sub TemplatesMenu_AppendsEachScript()
        Editor.TextBox1.Text = "(old)"
        ' The ticked box lets the template commands open their dialogs.
        Editor.CheckBox2.Checked = True
        ' Each template is appended after the existing text, with a blank line before it. The
        ' dialogs are accepted with their defaults, apart from the combo choices below.
        Editor.CutsceneTitlesToolStripMenuItem.PerformClick()
        MyProject.Forms.Dialog13.OK_Button.PerformClick()
        Editor.RiderEjectionToolStripMenuItem.PerformClick()
        MyProject.Forms.Dialog14.ComboBox1.SelectedItem = "On"
        MyProject.Forms.Dialog14.OK_Button.PerformClick()
        ' BSP switching appends two scripts, biped_death and then sync.
        Editor.BSPSwitchingToolStripMenuItem.PerformClick()
        MyProject.Forms.Dialog15.OK_Button.PerformClick()
        Editor.AIAllegianceToolStripMenuItem.PerformClick()
        MyProject.Forms.Dialog21.ComboBox1.SelectedItem = "Covenant"
        MyProject.Forms.Dialog21.OK_Button.PerformClick()
        Editor.NavpointsToolStripMenuItem.PerformClick()
        MyProject.Forms.Dialog22.ComboBox1.SelectedItem = "default_red"
        MyProject.Forms.Dialog22.OK_Button.PerformClick()
        ' Checkpoints opens no dialog and appends (game_save) at once.
        Editor.CheckpointsToolStripMenuItem.PerformClick()
        ' The pieces are joined with two LFs, the blank line each template adds before itself.
        Assert.Equal(String.Join(vbLf & vbLf, {"(old)",
            "(script startup cutscene_titles" & vbLf & "(begin" & vbLf & "(cinematic_set_title title_1)" & vbLf & ")" & vbLf & ")",
            "(script continuous rider_ejection" & vbLf & "(begin" & vbLf & vbTab & "(set rider_ejection 1)" & vbLf & "))",
            "(script continuous biped_death" & vbLf & "(if (= (unit_get_health Biped1) 0)" & vbLf & "(begin" & vbLf & "(switch_bsp 1)" & vbLf & ")" & vbLf & ")" & vbLf & ")",
            "(script continuous sync" & vbLf & "(if (= (unit_get_health Biped1) 0)" & vbLf & "(begin" & vbLf & "(object_create_anew Biped1)" & vbLf & "(sleep 30)" & vbLf & ")" & vbLf & ")" & vbLf & ")",
            "(script startup ai_settings" & vbLf & "(begin" & vbLf & "(ai_allegiance Encounter_1 Covenant)" & vbLf & ")" & vbLf & ")",
            "(script startup navpoints" & vbLf & "(begin" & vbLf & "(activate_team_nav_point_flag default_red player flag_1 0)" & vbLf & ")" & vbLf & ")",
            "(game_save)"}), Script())
    End Sub

    <Fact>
    Public Sub New_OpensTheChosenTemplate_OrClearsTheDocument()
        Editor.TextBox1.Text = "(old)"
        ' Each pass opens the New dialog (Dialog18), ticks its template box and picks a template.
        ' OK then opens that template's own dialog, or, for Checkpoints, appends at once.
        For Each template In {"Vehicle Teleport", "Spawn Vehicles", "Spawn Objects", "Checkpoints"}
            Editor.NewToolStripButton.PerformClick()
            MyProject.Forms.Dialog18.CheckBox1.Checked = True
            MyProject.Forms.Dialog18.ComboBox1.SelectedItem = template
            MyProject.Forms.Dialog18.OK_Button.PerformClick()
        Next
        ' Dialogs 10 to 12, opened by the first three templates, have been waiting. Their OKs are
        ' clicked only now, so their scripts come after the (game_save) from Checkpoints.
        MyProject.Forms.Dialog10.OK_Button.PerformClick()
        MyProject.Forms.Dialog11.OK_Button.PerformClick()
        MyProject.Forms.Dialog12.OK_Button.PerformClick()
        Assert.Equal(String.Join(vbLf & vbLf, {"(old)", "(game_save)",
            "(script continuous vehicle_teleport" & vbLf & "(if (volume_test_object trigger_1 Vehicle1)" & vbLf & "(begin" & vbLf & "(object_teleport Vehicle1 flag_1)" & vbLf & ")" & vbLf & ")" & vbLf & ")",
            "(script continuous spawn_vehicles" & vbLf & "(if (= (unit_get_health Vehicle1) 0)" & vbLf & "(begin" & vbLf & "(sleep 300)" & vbLf & "(object_create_anew Vehicle1)" & vbLf & ")" & vbLf & ")" & vbLf & ")",
            "(script startup spawn_objects" & vbLf & "(begin" & vbLf & "(object_create Object1)" & vbLf & ")" & vbLf & ")"}), Script())

        ' No template: Dialog20 asks first, and only Continue clears the document.
        Dim text = Editor.TextBox1.Text
        Editor.NewToolStripButton.PerformClick()
        ' With the template box unticked, OK shows Dialog20; its Cancel leaves the text unchanged.
        MyProject.Forms.Dialog18.OK_Button.PerformClick()
        MyProject.Forms.Dialog20.Cancel_Button.PerformClick()
        Assert.Equal(text, Editor.TextBox1.Text)
        Editor.NewToolStripButton.PerformClick()
        MyProject.Forms.Dialog18.OK_Button.PerformClick()
        MyProject.Forms.Dialog20.OK_Button.PerformClick()
        Assert.Equal("", Editor.TextBox1.Text)
    End Sub

    <Fact>
    Public Sub TemplateToolbar_RunsTheChosenTemplate()
        ' ToolStripButton2 opens the template picker Dialog23. Checkpoints appends (game_save)
        ' with its blank line even to the empty document, hence the leading LFs.
        Editor.ToolStripButton2.PerformClick()
        Dim picker = MyProject.Forms.Dialog23
        picker.ComboBox1.SelectedItem = "Checkpoints"
        picker.OK_Button.PerformClick()
        Assert.Equal(vbLf & vbLf & "(game_save)", Script())

        ' The View items toggle the template items and the whole main strip; clicking each a
        ' second time restores both, as the last assertion checks.
        Editor.TemplateToolbarToolStripMenuItem.PerformClick()
        Assert.False(Editor.ToolStripButton2.Visible OrElse Editor.ToolStripButton3.Visible OrElse Editor.ToolStripSeparator1.Visible)
        Editor.MainToolStripMenuItem.PerformClick()
        Assert.False(Editor.ToolStrip1.Visible)
        Editor.MainToolStripMenuItem.PerformClick()
        Editor.TemplateToolbarToolStripMenuItem.PerformClick()
        Assert.True(Editor.ToolStrip1.Visible AndAlso Editor.ToolStripButton2.Visible)
    End Sub

    <Fact>
    Public Sub TutorialsAndDataFolder_GoToExplorer()
        Dim log = Path.Combine(Folder, "explorer.log")
        ' Five levels above the test output folder is stubs/explorer. It goes first on PATH so the
        ' explorer.exe the editor starts is that one, which records each call as a line in the
        ' file named by EXPLORER_LOG.
        Dim stubs = Path.GetFullPath(Path.Combine(AppDomain.CurrentDomain.BaseDirectory, "..", "..", "..", "..", "..", "stubs", "explorer"))
        Environment.SetEnvironmentVariable("EXPLORER_LOG", log)
        Environment.SetEnvironmentVariable("PATH", stubs & Path.PathSeparator & Environment.GetEnvironmentVariable("PATH"))
        ' The two launches, this menu item and the tutorial chosen in Dialog17, each add one line
        ' to the log, hence the wait for two.
        Editor.ToolStripMenuItem1.PerformClick()
        Editor.Button5.PerformClick()
        MyProject.Forms.Dialog17.ComboBox1.SelectedItem = "Rider Ejection"
        MyProject.Forms.Dialog17.OK_Button.PerformClick()
        Dim lines = WaitForLines(log, 2)
        Assert.Contains("explorer.exe C:\Program Files\Microsoft Games\Halo Custom Edition\data", lines)
        Assert.Contains("explorer.exe C:\Program Files\HSC Editor\Rider ejection.WMV", lines)
    End Sub

    ' Shell does not wait for the program it starts.
    Private Shared Function WaitForLines(ByVal file As String, ByVal count As Integer) As String()
        ' Polls for about five seconds (50 × 100 ms), then returns whatever the file holds.
        ' ReadAllLines throws if the file was never created, which fails the test.
        For i = 1 To 50
            If IO.File.Exists(file) AndAlso IO.File.ReadAllLines(file).Length >= count Then Exit For
            Threading.Thread.Sleep(100)
        Next
        Return IO.File.ReadAllLines(file)
    End Function

    <Fact>
    Public Sub IndexAndProgressBarTest()
        ' ToolStripButton1 opens the index Dialog3; selecting entry 1 puts a description
        ' mentioning HSC Unicode in Label2.
        Editor.ToolStripButton1.PerformClick()
        MyProject.Forms.Dialog3.ListBox1.SelectedIndex = 1
        Assert.Contains("HSC Unicode", MyProject.Forms.Dialog3.Label2.Text)
        MyProject.Forms.Dialog3.OK_Button.PerformClick()
        Using answer As New ModalAnswer("OK")
            ' The progress bar test ends with a Results message box; once it is answered, the bar
            ' is back at 0.
            Editor.TestProgressBarToolStripMenuItem.PerformClick()
            Assert.Contains("Results", answer.Captions)
        End Using
        Assert.Equal(0, Editor.ProgressBar1.Value)
    End Sub

    <Fact>
    Public Sub Exit_AsksFirst_ThenClosesTheEditor()
        Editor.TextBox1.Text = "(unsaved)"
        ' Exit shows the confirmation Dialog19 without blocking; Cancel must leave the form and
        ' its unsaved text in place.
        Editor.ExitToolStripMenuItem1.PerformClick()
        MyProject.Forms.Dialog19.Cancel_Button.PerformClick()
        Assert.False(Editor.IsDisposed)
        Assert.Equal("(unsaved)", Editor.TextBox1.Text)
        Editor.ExitToolStripMenuItem1.PerformClick()
        MyProject.Forms.Dialog19.OK_Button.PerformClick()
        Assert.True(Editor.IsDisposed)
    End Sub
End Class
