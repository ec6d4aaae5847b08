' The ScriptEditor form is driven against a Scripts folder beside the running program. Each test
' first calls RanAsProgram, so under the test host it runs again in a separate process whose
' startup folder is the build output. Script writes small tag files. ClickRow and Raise reach
' StructDraw's non-public paint and mouse handlers by reflection, and Rename commits a name the
' way Enter does.
Imports System.IO
Imports System.Reflection
Imports System.Xml.Linq
Imports Xunit

Public Class ScriptEditorTests
    Implements IDisposable

    ' The editor works on the Scripts folder beside the running program.
    Private ReadOnly Folder As String = Path.Combine(Application.StartupPath, "Scripts")

    Public Sub Dispose() Implements IDisposable.Dispose
        ' Under the test host, Folder lies in the host's folder, where the early-returning test
        ' made nothing. Only the separate process deletes it.
        If InProgram() AndAlso Directory.Exists(Folder) Then Directory.Delete(Folder, True)
    End Sub

    Private Sub Script(ByVal name As String, ByVal size As Integer)
        Directory.CreateDirectory(Folder)
        ' Call lets the statement begin with an XML literal. Each script has one Main struct of
        ' the given size holding a single IntSwap, so an added command shows up as a second child.
        Call <Tag Name=<%= name %> RevisionNumber="1">
                 <Struct Offset="0" Size=<%= size %> Name="Main"><IntSwap Offset="0"/></Struct>
             </Tag>.Save(Path.Combine(Folder, name & ".xml"))
    End Sub

    Private Shared Sub Rename(ByVal editor As ScriptEditor.ScriptEditor, ByVal name As String)
        editor.TextBox1.Text = name
        ' The handler is non-public, so it is invoked directly with an Enter key event, as
        ' pressing Enter in the box would do.
        GetType(ScriptEditor.ScriptEditor).GetMethod("TextBox1_KeyDown", BindingFlags.NonPublic Or BindingFlags.Instance) _
            .Invoke(editor, New Object() {editor.TextBox1, New KeyEventArgs(Keys.Enter)})
    End Sub

    ''' <summary>Lays the script out (a paint), then clicks a row of the main structure.</summary>
    Private Shared Sub ClickRow(ByVal draw As XPCommonControls.StructDraw, ByVal index As Integer)
        ' The click point is x 20, y 39 + 28 × index, so row 0 is clicked at (20, 39) and row 3 at
        ' (20, 123).
        Dim e As New MouseEventArgs(MouseButtons.Left, 1, 20, 39 + 28 * index, 0)
        Using image As New Bitmap(draw.Width, draw.Height), g As Graphics = Graphics.FromImage(image)
            ' The paint goes into an off-screen bitmap, so no visible window is needed.
            Raise(draw, "OnPaint", New PaintEventArgs(g, draw.ClientRectangle))
        End Using
        ' Move comes before down and up, in the order a real pointer raises them.
        For Each name As String In {"OnMouseMove", "OnMouseDown", "OnMouseUp"}
            Raise(draw, name, e)
        Next
    End Sub

    Private Shared Sub Raise(ByVal c As Control, ByVal name As String, ByVal e As EventArgs)
        Dim kind As Type = c.GetType()
        ' DeclaredOnly finds only methods declared on that exact type, so the loop climbs base
        ' types until one declares the handler.
        While kind.GetMethod(name, BindingFlags.NonPublic Or BindingFlags.Instance Or BindingFlags.DeclaredOnly) Is Nothing
            kind = kind.BaseType
        End While
        kind.GetMethod(name, BindingFlags.NonPublic Or BindingFlags.Instance Or BindingFlags.DeclaredOnly).Invoke(c, New Object() {e})
    End Sub

    <Fact>
    Public Sub ListsAddsRenamesDeletesAndSavesOnClose()
        ' RanAsProgram returns True under the host after the separate run has passed, so the
        ' host's copy stops here.
        If RanAsProgram(Me) Then Return
        Script("bitm", 108)
        Script("snd!", 164)
        Dim editor As New ScriptEditor.ScriptEditor
        editor.Show()
        Assert.Equal({"bitm", "snd!"}, editor.ListBox1.Items.Cast(Of String)())
        Assert.Equal("bitm", editor.TextBox1.Text)

        ' Add: a new script for the class typed in, appended and selected. The edit made to the
        ' open script before is saved.
        ClickRow(editor.StructDraw1, 0)
        editor.StructDraw1.AddToCurrentStruct(XPCommonControls.CommandSelection.EnumCommandString.TagRef)
        Using New Answer("ustr")
            editor.OwnerButton1.PerformClick()
        End Using
        Assert.Equal("ustr", editor.ListBox1.SelectedItem)
        Assert.True(File.Exists(Path.Combine(Folder, "ustr.xml")))
        ' TagRef follows IntSwap in bitm.xml, so adding a script saved the edit to the script open
        ' before it.
        Assert.Equal({"IntSwap", "TagRef"}, XElement.Load(Path.Combine(Folder, "bitm.xml")).Element("Struct").Elements().Select(Function(c) c.Name.LocalName))

        ' Rename the selected script to a name not yet listed.
        Rename(editor, "unic")
        Assert.False(File.Exists(Path.Combine(Folder, "ustr.xml")))
        Assert.True(File.Exists(Path.Combine(Folder, "unic.xml")))
        Assert.Equal("unic", editor.ListBox1.SelectedItem)

        ' Delete it, answering Yes.
        Using New Answer("")
            editor.OwnerButton2.PerformClick()
        End Using
        Assert.False(File.Exists(Path.Combine(Folder, "unic.xml")))
        Assert.Equal({"bitm", "snd!"}, editor.ListBox1.Items.Cast(Of String)())

        ' Edit the selected script's commands, then close: the edit is saved.
        editor.ListBox1.SelectedIndex = 1
        ClickRow(editor.StructDraw1, 0)
        editor.StructDraw1.AddToCurrentStruct(XPCommonControls.CommandSelection.EnumCommandString.TagRef)
        editor.Close()
        Dim main As XElement = XElement.Load(Path.Combine(Folder, "snd!.xml")).Element("Struct")
        Assert.Equal({"IntSwap", "TagRef"}, main.Elements().Select(Function(c) c.Name.LocalName))
        ' Size stays 164 after a command is added, so saving keeps the struct's declared size.
        Assert.Equal("164", main.Attribute("Size").Value)
    End Sub

    <Fact>
    Public Sub AddingAClassThatHasAScriptSelectsIt()
        If RanAsProgram(Me) Then Return
        Script("bitm", 108)
        Script("snd!", 164)
        Dim editor As New ScriptEditor.ScriptEditor
        editor.Show()
        ' SND! differs from snd! only in case. snd! is selected and still only two files exist, so
        ' the match ignores case and no file is created.
        Using New Answer("SND!")
            editor.OwnerButton1.PerformClick()
        End Using
        Assert.Equal("snd!", editor.ListBox1.SelectedItem)
        Assert.Equal(2, Directory.GetFiles(Folder).Length)
        editor.Close()
    End Sub
End Class
