' Opens the script editor the way the program does, by clicking Form1's Button1, then drives
' Form2's buttons and menu items against script files the tests write. Each file's text is its own
' name, so the editor's RichTextBox shows which file a click loaded. The working folder is
' switched to a fresh temporary one for each test and restored in Dispose. The Exit test starts
' this assembly again as its own process, because Exit ends the whole program.
Imports System.IO
Imports WindowsApplication1.My
Imports Xunit

' The script editor's jobs, through Form1 and Form2 as the program joins them, in a working folder
' that holds the scripts under c:\Program Files\DalsaVel\Halo_Tool\scripts (MONO_IOMAP=all turns
' the backslashes into a path below the working folder).
Public Class Form2Tests
    Implements IDisposable

    ''' <summary>
    ''' Environment.CurrentDirectory is process-wide, so it is saved here and put back in Dispose
    ''' before the folder is deleted.
    ''' </summary>
    Private ReadOnly Start As String = Environment.CurrentDirectory
    Private ReadOnly Folder As String = Path.Combine(Path.GetTempPath(), "bse-" & Guid.NewGuid().ToString("N"))
    Private ReadOnly Scripts As String = Path.Combine(Folder, "c:", "Program Files", "DalsaVel", "Halo_Tool", "scripts")
    Private ReadOnly Editor As WindowsApplication1.Form2

    Public Sub New()
        Directory.CreateDirectory(Path.Combine(Scripts, "help"))
        ' Set before the editor opens, so the program's script paths resolve inside Folder.
        Environment.CurrentDirectory = Folder
        MyProject.Forms.Form1.Show()
        MyProject.Forms.Form1.Button1.PerformClick()
        ' The default Form2 instance is kept, the same one the program's click showed.
        Editor = MyProject.Forms.Form2
    End Sub

    Public Sub Dispose() Implements IDisposable.Dispose
        Environment.CurrentDirectory = Start
        Directory.Delete(Folder, True)
    End Sub

    ' Writes each file with its own name as its text.
    Private Sub Make(ByVal ParamArray names() As String)
        ' With each file's text being its name, a test can tell which file the editor loaded just
        ' by reading RichTextBox1.
        For Each name In names
            File.WriteAllText(Path.Combine(Scripts, name), name)
        Next
    End Sub

    <Fact>
    Public Sub EachButton_LoadsItsScript()
        Dim scriptFor As New Dictionary(Of Button, String) From {
            {Editor.Button9, "(x64).bat"}, {Editor.Button8, "(x86).bat"}, {Editor.Button1, "structure.bat"},
            {Editor.Button2, "bitmaps.bat"}, {Editor.Button3, "lightmaps.bat"}, {Editor.Button4, "build.bat"},
            {Editor.Button6, "guerilla.bat"}, {Editor.Button7, "sapien.bat"}}
        Make(scriptFor.Values.ToArray())
        For Each pair In scriptFor
            pair.Key.PerformClick()
            Assert.Equal(pair.Value, Editor.RichTextBox1.Text)
        Next
    End Sub

    <Fact>
    Public Sub Save_WritesTheEditedTextBackToItsScript()
        Make("bitmaps.bat")
        Editor.Button2.PerformClick()
        Editor.RichTextBox1.Text = "tool bitmaps levels\a30"
        Editor.SaveToolStripMenuItem.PerformClick()
        Assert.Equal("tool bitmaps levels\a30", File.ReadAllText(Path.Combine(Scripts, "bitmaps.bat")))
    End Sub

    <Fact>
    Public Sub EachHelpItem_ShowsItsText_AndSaveThenLeavesTheScript()
        Dim helpFor As New Dictionary(Of ToolStripMenuItem, String) From {
            {Editor.ProgramFilesx86ToolStripMenuItem1, "help\(x64).txt"}, {Editor.ProgramFilesToolStripMenuItem1, "help\(x86).txt"},
            {Editor.StructureToolStripMenuItem1, "help\Structure.txt"}, {Editor.BitmapsToolStripMenuItem1, "help\Bitmaps.txt"},
            {Editor.LightmapsToolStripMenuItem1, "help\Lightmaps.txt"}, {Editor.BuildMapToolStripMenuItem1, "help\build.txt"},
            {Editor.SapienToolStripMenuItem1, "help\Guerilla.txt"}, {Editor.SapienToolStripMenuItem, "help\sapien.txt"}}
        ' The files are written with / so they land in the help folder; since a file's text is its
        ' name, the expected text uses / too.
        Make(helpFor.Values.Select(Function(name) name.Replace("\", "/")).Concat({"build.bat"}).ToArray())
        ' Loads build.bat first so the save after the help items has a script; the file still
        ' reading build.bat shows that help text never reaches it.
        Editor.Button4.PerformClick()
        For Each pair In helpFor
            pair.Key.PerformClick()
            Assert.Equal(pair.Value.Replace("\", "/"), Editor.RichTextBox1.Text)
        Next
        Editor.SaveToolStripMenuItem.PerformClick()
        Assert.Equal("build.bat", File.ReadAllText(Path.Combine(Scripts, "build.bat")))
    End Sub

    <Fact>
    Public Sub Back_HidesTheEditorAndShowsForm1()
        Editor.Button5.PerformClick()
        Assert.False(Editor.Visible)
        Assert.True(MyProject.Forms.Form1.Visible)
    End Sub

    <Fact>
    Public Sub Exit_ClosesTheWindowsAndEndsTheProgram()
        Dim self = Path.Combine(AppDomain.CurrentDomain.BaseDirectory, "BatchScriptEditor.Tests.exe")
        Dim run As New ProcessStartInfo("mono", """" & self & """") With {
            .UseShellExecute = False, .RedirectStandardOutput = True}
        Using child = Process.Start(run)
            ' Standard output is read to the end before waiting, so a full pipe cannot block the
            ' child.
            Dim output = child.StandardOutput.ReadToEnd()
            Assert.True(child.WaitForExit(30000))
            Assert.Equal(0, child.ExitCode)
            ' Form2 closes before Form1, and still running is never printed: Exit ends the process
            ' before the line after its click.
            Assert.Equal("Form2 closed" & vbLf & "Form1 closed" & vbLf, output)
        End Using
    End Sub
End Class
