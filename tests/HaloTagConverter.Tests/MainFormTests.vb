' Runs the converter's main window through its jobs. The maps are written by SampleMap into a
' per-test temporary folder, whose tags subfolder becomes the default tags folder before the
' window is created. Each test first calls RanAsProgram: under the test host it starts this
' assembly as a separate program running the same test, then returns True, so the body runs only
' in that program. Run invokes private handlers by name, Field reads private state by reflection,
' and Answer handles modal windows by typing the queued paths and clicking Open, Save, OK or Yes.
' Dispose deletes the settings file and the cmds.xml script when InProgram() is true, then the
' main window and the folder.
Imports System.IO
Imports System.Reflection
Imports System.Text
Imports HaloTagConverter
Imports HaloTagConverter.DefaultNamespace
Imports HaloTagConverter.HaloTagConverter
Imports HTCLib
Imports Xunit

''' <summary>
''' The tag converter's jobs as a user runs them from the main window, on sample maps (SampleMap):
''' tag 1 a string list (the map info), tag 2 a tag collection that refers to it, tag 3 of a class
''' with no conversion script.
''' </summary>
Public Class MainFormTests
    Implements IDisposable

    ''' <summary>
    ''' GetRandomFileName gives each test instance a fresh folder. CreateDirectory returns its
    ''' DirectoryInfo, so the folder exists as soon as the field is set.
    ''' </summary>
    Private ReadOnly Folder As String = Directory.CreateDirectory(Path.Combine(Path.GetTempPath(), Path.GetRandomFileName())).FullName
    ''' <summary>
    ''' The folder the extract jobs write into; Start points Globals.DefaultTagsFolder at it.
    ''' </summary>
    Private ReadOnly Tags As String = Directory.CreateDirectory(Path.Combine(Folder, "tags")).FullName
    ''' <summary>
    ''' Set by Start and replaced in the options test. It stays Nothing when a test returns right
    ''' after RanAsProgram, which Dispose allows for.
    ''' </summary>
    Private Main As MainForm

    Public Sub Dispose() Implements IDisposable.Dispose
        ' The settings file and the script written by the script-editor test lie beside the
        ' program, outside Folder, so they are deleted on their own.
        If InProgram() Then
            File.Delete(Globals.SettingsFile)
            File.Delete(Path.Combine(Application.StartupPath, "Scripts", "cmds.xml"))
        End If
        If Main IsNot Nothing Then Main.Dispose()
        ' Removes every map, tag and output the test wrote.
        Directory.Delete(Folder, True)
    End Sub

    Private Function MakeMap(ByVal name As String) As String
        ' Every map is the same sample under a different file name, so the header name read back
        ' is testmap for each.
        Dim file As String = Path.Combine(Folder, name & ".map")
        SampleMap.Save(file)
        Return file
    End Function

    ''' <summary>The main window as the program starts it, with no settings saved yet.</summary>
    Private Sub Start()
        ' With no settings file, the window starts with nothing saved from an earlier run.
        File.Delete(Globals.SettingsFile)
        ' Set before MainForm is created, so the jobs of this window write under this test's tags
        ' folder.
        Globals.DefaultTagsFolder = Tags
        Main = New MainForm
        Main.Show()
    End Sub

    Private Function Run(ByVal name As String, ByVal ParamArray args() As Object) As Object
        ' With no arguments, the handler gets the pair Nothing and EventArgs.Empty that an event
        ' handler takes.
        If args.Length = 0 Then args = New Object() {Nothing, EventArgs.Empty}
        ' Public and NonPublic with Instance let private handlers be called. GetMethod by name
        ' throws if the name is overloaded, and Invoke wraps a handler's exception in
        ' TargetInvocationException.
        Return GetType(MainForm).GetMethod(name, BindingFlags.NonPublic Or BindingFlags.Public Or BindingFlags.Instance).Invoke(Main, args)
    End Function

    Private Function Field(ByVal name As String) As Object
        ' Reads a field by name, private ones included; a reference type such as an ArrayList
        ' comes back as the live object, so later changes show through it.
        Return GetType(MainForm).GetField(name, BindingFlags.NonPublic Or BindingFlags.Public Or BindingFlags.Instance).GetValue(Main)
    End Function

    Private Function Lists() As TagList()
        ' Counts the open map windows as the visible TagList MDI children, in MdiChildren order.
        Return Main.MdiChildren.OfType(Of TagList)().Where(Function(f) f.Visible).ToArray()
    End Function

    ''' <summary>Selects the tag with this path in the active map's tree.</summary>
    Private Sub SelectTag(ByVal tagPath As String)
        ' The tree holds class nodes with tag nodes beneath them. A path matching no tag leaves
        ' the selection as it was; if a path appears twice, the last match is selected.
        Dim list As TagList = Main.ActiveMdiChild
        For Each classNode As TreeNode In list.Nodes
            For Each tagNode As TreeNode In classNode.Nodes
                If tagNode.Text = tagPath Then list.SelectedNode = tagNode
            Next
        Next
    End Sub

    Private Shared Function BigEndian(ByVal bytes() As Byte, ByVal offset As Integer) As Integer
        ' Four bytes taken most significant first: 0, 0, 0, 2 give 2. CInt before each shift keeps
        ' the arithmetic in Integer, so a first byte of 128 or more gives a negative result.
        Return (CInt(bytes(offset)) << 24) Or (CInt(bytes(offset + 1)) << 16) Or (CInt(bytes(offset + 2)) << 8) Or bytes(offset + 3)
    End Function

    <Fact>
    Public Sub OpenMapsShowsTheirTagTreesAndRecentFilesAndRefusesOtherFiles()
        ' Under the test host this runs the same test in its own program and returns True, so the
        ' body below runs only in that program; every test here starts this way.
        If RanAsProgram(Me) Then Return
        Dim first As String = MakeMap("first"), second As String = MakeMap("second")
        Dim notAMap As String = Path.Combine(Folder, "zeros.map")
        ' 4096 zero bytes, with no map header in them.
        File.WriteAllBytes(notAMap, New Byte(4095) {})
        Start()
        ' OpenFiles opens without a dialog; OpenMap shows the file dialog, into which Answer types
        ' the second path.
        Main.OpenFiles(New String() {first})
        Using New Answer(second)
            Run("OpenMap")
        End Using
        Assert.Equal(2, Lists().Length)
        ' Class nodes read "[class] long name (count)"; the string list is under the third.
        Assert.Equal({"[cmds] cmds (1 items)", "[tagc] tag_collection (1 items)", "[ustr] unicode_string_list (1 items)"},
                     Lists()(0).Nodes.Cast(Of TreeNode)().Select(Function(n) n.Text))
        Assert.Equal("test\strings", Lists()(0).Nodes(2).Nodes(0).Text)
        ' textBox5 shows the magic read from the map, the same value TestMap.Magic gives.
        Assert.Equal({"testmap", "01.00.00.0609", CStr(TestMap.Magic)}, {Main.textBox1.Text, Main.textBox2.Text, Main.textBox5.Text})
        ' The map opened last heads the recent list.
        Assert.Equal({second, first}, Globals.RecentFileFilenames.Take(2))

        Using answer As New Answer()
            ' The zero-filled file is refused with a message box; afterwards there are still two
            ' map windows.
            Main.OpenFiles(New String() {notAMap, first})
            Assert.Contains(answer.Shown, Function(s) s.Contains("Not a valid Halo map file."))
        End Using
        Assert.Equal(2, Lists().Length)

        ' Closed, the first map opens again from the recent files (the second entry).
        Run("MenuButtonItem20Activate")
        Assert.Empty(Lists())
        ' FileMenu_BeforePopup rebuilds the recent items, numbered with & accelerators and
        ' followed by Clear List.
        Run("FileMenu_BeforePopup", Nothing, Nothing)
        Assert.Equal({"&1 " & second, "&2 " & first, "&Clear List"}, Main.RecentFileMenuList.Items.Cast(Of TD.SandBar.MenuButtonItem)().Select(Function(i) i.Text))
        ' Item 1 is "&2 first". Opening it moves first to the head of the recent list.
        Run("RecentFileItem_Activate", Main.RecentFileMenuList.Items(1), EventArgs.Empty)
        ' The window title is the header name testmap, so the replacement gives "first" only when
        ' the title is exactly that name.
        Assert.Equal("first", Lists().Single().Text.Replace("testmap", "first"))
        Assert.Equal({first, second}, Globals.RecentFileFilenames.Take(2))
    End Sub

    <Fact>
    Public Sub SelectedTagShowsItsDetailsAndExtractsAloneOrWithWhatItRefersTo()
        If RanAsProgram(Me) Then Return
        Start()
        Main.OpenFiles(New String() {MakeMap("first")})
        SelectTag("test\strings")
        ' Selecting a tag shows exactly one MapGUI for it in Panel5.
        Assert.Single(Main.Panel5.Controls.OfType(Of ConversionLib.MapGUI)())
        Using New Answer()
            ' ExtractSingleTag writes the selected tag alone, under its bare file name, straight
            ' into the tags folder.
            Run("ExtractSingleTag")
        End Using
        Assert.True(File.Exists(Path.Combine(Tags, "strings.unicode_string_list")))

        SelectTag("test\collection")
        Using New Answer()
            ' MenuButtonItem29Activate extracts the collection together with the string list it
            ' refers to, both under their full tag paths.
            Run("MenuButtonItem29Activate")
        End Using
        Assert.True(File.Exists(Path.Combine(Tags, "test", "collection.tag_collection")))
        Assert.True(File.Exists(Path.Combine(Tags, "test", "strings.unicode_string_list")))
    End Sub

    <Fact>
    Public Sub ReverseTagNamesRelabelsTheClassesAndKeepsTheSelection()
        If RanAsProgram(Me) Then Return
        Start()
        Main.OpenFiles(New String() {MakeMap("first")})
        SelectTag("test\collection")
        Run("ReverseTagNames")
        Dim list As TagList = Lists().Single()
        Assert.True(list.ReversedTagNames)
        ' Nodes(1).Nodes(0).Parent is Nodes(1), the collection's class node, now labelled with its
        ' long name first.
        Assert.Equal("tag_collection [tagc] (1 items)", list.Nodes(1).Nodes(0).Parent.Text)
        Assert.Equal("test\collection", list.SelectedNode.Text)
    End Sub
    <Fact>
    Public Sub ExtractionQueueExportsEachTagMarksItAndListsTheFiles()
        If RanAsProgram(Me) Then Return
        Start()
        Main.OpenFiles(New String() {MakeMap("first")})
        Run("MenuButtonItem13_Activate")
        SelectTag("test\strings")
        ' Clicking OwnerButton11 twice with the same tag selected still queues it only once.
        Main.OwnerButton11.PerformClick()
        Main.OwnerButton11.PerformClick()
        ' TagQueueItems is the live ArrayList behind the queue, so the later counts read through
        ' this reference.
        Dim items As ArrayList = Field("TagQueueItems")
        Assert.Equal(1, items.Count)

        ' Dragged from the tree: a tag is taken, a class node is not.
        SelectTag("test\collection")
        Dim dragged As New MainForm.TagQueueItem With {.TagID = 2}
        Dim header As New MainForm.TagQueueItem With {.Name = "%HEADER%"}
        ' An item named %HEADER% is refused at DragEnter with effect None; the item with TagID 2
        ' is then dropped and queued.
        Dim e As New DragEventArgs(New DataObject(header), 0, 0, 0, DragDropEffects.All, DragDropEffects.None)
        Run("ListBox1_DragEnter", Main.ListBox1, e)
        Assert.Equal(DragDropEffects.None, e.Effect)
        Run("ListBox1_DragDrop", Main.ListBox1, New DragEventArgs(New DataObject(dragged), 0, 0, 0, DragDropEffects.All, DragDropEffects.All))
        Main.OwnerCheckbox1.Checked = True
        SelectTag("test\commands")
        Main.OwnerButton11.PerformClick()
        Assert.Equal({"testmap - test\strings", "testmap - test\collection", "testmap - test\commands"}, Main.ListBox1.Items.Cast(Of String)())
        ' The dropped collection is queued as Recursive, so the tags it refers to are exported
        ' with it.
        Assert.True(DirectCast(items(1), MainForm.TagQueueItem).Recursive)

        Dim list As String = Path.Combine(Folder, "list.txt")
        ' Answer types the list path into the save dialog. The run ends with a popup notice,
        ' recorded by its form text PopupForm.
        Using answer As New Answer(list)
            Main.OwnerButton9.PerformClick()
            Assert.Contains("PopupForm", answer.Shown)
        End Using
        ' The class with no script fails; the others are written and listed (the collection's string
        ' list, written just before, once).
        Assert.Equal({"Complete", "Complete", "Fail"}, items.Cast(Of MainForm.TagQueueItem)().Select(Function(i) i.Status.ToString()))
        Dim written() As String = File.ReadAllLines(list)
        Assert.Equal(2, written.Length)
        Assert.All(written, Sub(f) Assert.True(File.Exists(f), f))
        ' The string list is listed first because it was exported first, as the first queue item.
        Assert.EndsWith("strings.unicode_string_list", written(0))

        Using New Answer(list)
            ' MenuItem20Click reads the list chosen in the dialog and deletes each file it names.
            Run("MenuItem20Click")
        End Using
        Assert.All(written, Sub(f) Assert.False(File.Exists(f), f))

        Main.ListBox1.SelectedIndex = 0
        ' OwnerButton12 removes the selected entry and OwnerButton10 clears the rest; the list box
        ' and TagQueueItems stay in step.
        Main.OwnerButton12.PerformClick()
        Assert.Equal(2, items.Count)
        Main.OwnerButton10.PerformClick()
        Assert.Empty(Main.ListBox1.Items)
        Assert.Empty(items)
    End Sub

    <Fact>
    Public Sub MapInfoIsReadMarkedAndRemoved()
        If RanAsProgram(Me) Then Return
        Dim file As String = MakeMap("first")
        Start()
        Using answer As New Answer()
            Main.OpenFiles(New String() {file})
            SelectTag("test\strings")
            ' MenuItem2 reads the selected tag as the map's info string list; for the real string
            ' list, no window appears.
            Lists()(0).MenuItem2.PerformClick()
            Assert.Empty(answer.Shown)
            ' A tag that is no string list does not read as one.
            SelectTag("test\collection")
            Lists()(0).MenuItem2.PerformClick()
            Assert.Contains(answer.Shown, Function(s) s.Contains("String list appears to be corrupt"))
        End Using
        Assert.Equal(2, Lists()(0).MapInfoID)
        ' MenuItem3 removes the map info. After the window is closed, the file is reopened with
        ' ConversionLib.Map to check that its own header no longer marks an info tag.
        Lists()(0).MenuItem3.PerformClick()
        Run("MenuButtonItem20Activate")
        Dim m As New ConversionLib.Map
        m.OpenFile(file)
        m.ReadFile(ConversionLib.Map.eOpenFile.FileI_V7)
        Assert.False(m.fileHeader.hasInfo)
        m.CloseFile()
    End Sub

    <Fact>
    Public Sub StringListEditorShowsEditsAndSavesTheStrings()
        If RanAsProgram(Me) Then Return
        Start()
        Main.OpenFiles(New String() {MakeMap("first")})
        SelectTag("test\strings")
        Dim gui As ConversionLib.MapGUI = Main.Panel5.Controls.OfType(Of ConversionLib.MapGUI)().Single()
        ' OwnerButton7 is found by name among the MapGUI's nested controls; it opens the string
        ' list editor as an MDI child.
        DirectCast(gui.Controls.Find("OwnerButton7", True)(0), Button).PerformClick()
        Dim editor As StringListEditor = Main.MdiChildren.OfType(Of StringListEditor)().Single()
        Assert.Equal(SampleMap.Strings, editor.ListBox1.Items.Cast(Of String)())

        ' The string at index 1 is replaced; the first stays "Test Map".
        editor.ListBox1.SelectedIndex = 1
        editor.TextBox1.Text = "Edited"
        Dim saved As String = Path.Combine(Folder, "edited.unicode_string_list")
        Using New Answer(saved)
            editor.OwnerButton2.PerformClick()
        End Using
        Dim bytes() As Byte = File.ReadAllBytes(saved)
        ' The counts and sizes are stored big-endian: 2 strings at offset 64, then 18 and 14 at 76
        ' and 96. These are the UTF-16 byte sizes of the strings with their null: (8+1)×2 = 18 for
        ' "Test Map" and (6+1)×2 = 14 for "Edited".
        Assert.Equal({2, 18, 14}, {BigEndian(bytes, 64), BigEndian(bytes, 76), BigEndian(bytes, 96)})
        ' From offset 116 the strings follow in UTF-16 little-endian, each ending with a null
        ' character.
        Assert.Equal("Test Map" & ChrW(0) & "Edited" & ChrW(0), Encoding.Unicode.GetString(bytes, 116, bytes.Length - 116))

        ' The editor of the Utilities menu opens the saved file.
        editor.Close()
        ' OpenStringListEditor opens a new editor; Single with Visible picks the visible one.
        Run("OpenStringListEditor")
        editor = Main.MdiChildren.OfType(Of StringListEditor)().Single(Function(f) f.Visible)
        Using New Answer(saved)
            editor.OwnerButton1.PerformClick()
        End Using
        Assert.Equal({"Test Map", "Edited"}, editor.ListBox1.Items.Cast(Of String)())
    End Sub

    <Fact>
    Public Sub BitmapToTiffWritesTheColourPlateBytes()
        If RanAsProgram(Me) Then Return
        ' 180 bytes, with "bitm" at 36, 8 at byte 95 and the values 1 to 8 in bytes 172 to 179.
        ' The output must be exactly those eight bytes.
        Dim tag(179) As Byte
        Encoding.ASCII.GetBytes("bitm").CopyTo(tag, 36)
        tag(95) = 8
        For i As Integer = 0 To 7
            tag(172 + i) = CByte(i + 1)
        Next
        Dim input As String = Path.Combine(Folder, "a.bitmap"), output As String = Path.Combine(Folder, "a.tif")
        File.WriteAllBytes(input, tag)
        Start()
        ' MenuItem12Click opens the bitmap-to-TIFF utility as an MDI child.
        Run("MenuItem12Click")
        Dim util As BitmapToTiff = Main.MdiChildren.OfType(Of BitmapToTiff)().Single()
        util.textBox1.Text = input
        util.textBox2.Text = output
        util.ownerButton1.PerformClick()
        Assert.Equal(New Byte() {1, 2, 3, 4, 5, 6, 7, 8}, File.ReadAllBytes(output))

        ' A file without the bitmap signature extracts nothing and leaves the output file as it was.
        File.WriteAllBytes(input, New Byte(179) {})
        util.ownerButton1.PerformClick()
        Assert.Equal(New Byte() {1, 2, 3, 4, 5, 6, 7, 8}, File.ReadAllBytes(output))
    End Sub

    <Fact>
    Public Sub ArchiveTagsZipsTheChosenTagsUnderTheirTagPaths()
        If RanAsProgram(Me) Then Return
        ' One file under tags\test and one outside the tags folder. The zip stores the first by
        ' its path below the tags folder and the second by its bare name.
        Dim inTags As String = Path.Combine(Directory.CreateDirectory(Path.Combine(Tags, "test")).FullName, "a.bitmap")
        Dim outside As String = Path.Combine(Folder, "b.bitmap")
        File.WriteAllText(inTags, "a")
        File.WriteAllText(outside, "bb")
        Start()
        Run("ArchiveTags")
        Dim archive As TagArchive = Main.MdiChildren.OfType(Of TagArchive)().Single()
        Dim zip As String = Path.Combine(Folder, "tags.zip")
        ' Answer uses the paths in order: each OwnerButton1 click adds one file through a dialog,
        ' then OwnerButton3 saves the zip to the third path.
        Using New Answer(inTags, outside, zip)
            archive.OwnerButton1.PerformClick()
            archive.OwnerButton1.PerformClick()
            archive.OwnerButton3.PerformClick()
        End Using
        Using z As New ICSharpCode.SharpZipLib.Zip.ZipFile(zip)
            ' Sizes 1 and 2 are the lengths of "a" and "bb", which ties each entry to the right
            ' file.
            Assert.Equal({"test/a.bitmap:1", "b.bitmap:2"}, z.Cast(Of ICSharpCode.SharpZipLib.Zip.ZipEntry)().Select(Function(x) x.Name & ":" & x.Size))
        End Using
    End Sub

    ''' <summary>
    ''' The editor opened from the Tools menu loads the first script of the Scripts folder and saves
    ''' it on close, in its own form; the converter then converts by it.
    ''' </summary>
    <Fact>
    Public Sub ConversionScriptEditorSavesAScriptTheConverterReads()
        If RanAsProgram(Me) Then Return
        Dim script As String = Path.Combine(Application.StartupPath, "Scripts", "cmds.xml")
        Call <Tag Name="commands" RevisionNumber="1">
                 <Struct Size="8" Name="Main" Offset="0"><IntSwap Offset="4"/></Struct>
             </Tag>.Save(script)
        Start()
        Using answer As New Answer()
            ' MenuButtonItem4_Activate shows the script editor modally. Answer closes it, and the
            ' file is then rewritten with the attributes in another order, as the next check
            ' shows.
            Run("MenuButtonItem4_Activate")
            Assert.Contains(answer.Shown, Function(s) s.StartsWith("ScriptEditor"))
        End Using
        Assert.Contains("<Struct Offset=""0"" Name=""Main"" Size=""8"">", File.ReadAllText(script))

        Main.OpenFiles(New String() {MakeMap("first")})
        SelectTag("test\commands")
        Dim output As String = Path.Combine(Folder, "out.commands")
        ' Exports tag 3 directly through the map object, without any dialog.
        Main.MapArray(0).ExportTag(3, output, "", False, Main.pBar, False)
        ' After the 64-byte header, the output is the 8-byte Main struct converted by the script
        ' written above.
        Assert.Equal(New Byte() {1, 0, 0, 0, 0, 0, 0, 2}, File.ReadAllBytes(output).Skip(64).ToArray())
    End Sub

    <Fact>
    Public Sub OptionsAreSavedAndReadAtTheNextStartAndTakenFromTheRegistry()
        If RanAsProgram(Me) Then Return
        ' MONO_REGISTRY_PATH puts the registry writes below in files under Folder, so the machine
        ' keys the program sees are those set here.
        Environment.SetEnvironmentVariable("MONO_REGISTRY_PATH", Folder)
        ' The Tags and Maps folders' parents are written as the EXE Path values; OwnerButton3
        ' fills the option boxes by appending \Tags and \Maps to them.
        Dim kit As String = Directory.CreateDirectory(Path.Combine(Folder, "kit", "Tags")).Parent.FullName
        Dim game As String = Directory.CreateDirectory(Path.Combine(Folder, "game", "Maps")).Parent.FullName
        Using key As Microsoft.Win32.RegistryKey = Microsoft.Win32.Registry.LocalMachine.CreateSubKey("Software\Microsoft\Microsoft Games\Halo HEK")
            key.SetValue("EXE Path", kit)
        End Using
        Using key As Microsoft.Win32.RegistryKey = Microsoft.Win32.Registry.LocalMachine.CreateSubKey("Software\Microsoft\Microsoft Games\Halo")
            key.SetValue("EXE Path", game)
        End Using
        Start()
        Dim options As New Options
        options.Show()
        options.OwnerButton3.PerformClick()
        ' The folders are joined with a literal backslash on every platform, hence "\Tags" here.
        Assert.Equal({kit & "\Tags", game & "\Maps"}, {options.textBox1.Text, options.textBox2.Text})
        options.NumericUpDown1.Value = 2
        ' OK keeps the options, and closing the window saves the settings file that the next
        ' window reads.
        options.btnOK.PerformClick()
        Main.Close()

        ' The globals are changed first, so the assertions pass only if the new window loads the
        ' saved values.
        Globals.DefaultTagsFolder = ""
        Globals.RecentFileListCount = 4
        Main = New MainForm
        Main.Show()
        Assert.Equal({kit & "\Tags", game & "\Maps", "2"}, {Globals.DefaultTagsFolder, Globals.DefaultMapsFolder, CStr(Globals.RecentFileListCount)})
    End Sub

    <Fact>
    Public Sub ViewSwitchesThemesTogglesBarsResetsTheLayoutAndShowsAbout()
        If RanAsProgram(Me) Then Return
        Start()
        ' The layout taken before any change is compared with the one after the reset.
        Dim layout As String = Main.sandBarManager1.GetLayout(True)
        ' PickTheme takes the clicked item as sender and checks only that item.
        Run("PickTheme", Main.menuButtonItem22, EventArgs.Empty)
        Assert.IsType(Of TD.SandBar.Office2002Renderer)(Main.sandBarManager1.Renderer)
        Assert.True(Main.menuButtonItem22.Checked And Not Main.menuButtonItem23.Checked)
        For Each item As TD.SandBar.MenuButtonItem In {Main.menuButtonItem25, Main.menuButtonItem26, Main.menuButtonItem32, Main.menuButtonItem33}
            ' ShowHidePanels toggles the bar tied to its sender; these four items hide the four
            ' bars checked next.
            Run("ShowHidePanels", item, EventArgs.Empty)
        Next
        Assert.False(Main.ContainerBar1.Visible Or Main.ContainerBar2.Visible Or Main.toolBar1.Visible Or Main.toolBar2.Visible)
        Run("MenuButtonItem15_Activate")
        Assert.Equal(layout, Main.sandBarManager1.GetLayout(True))
        Using answer As New Answer()
            Run("ShowAboutForm")
            Assert.Contains(answer.Shown, Function(s) s.Contains("Halo Tag Converter"))
        End Using
    End Sub

    ''' <summary>Gives the X display a user's clicks and keys ("sleep" between them) while the program runs.</summary>
    Private Sub UserDoes(ByVal steps As String)
        ' xdotool plays the steps on the display. The loop keeps the form's messages flowing with
        ' DoEvents while it runs; without that, the clicks would not be handled until it exits.
        Using xdotool As Process = Process.Start("xdotool", steps)
            Do Until xdotool.HasExited
                Application.DoEvents()
                Threading.Thread.Sleep(10)
            Loop
        End Using
    End Sub

    <Fact>
    Public Sub RecentFilesMenuClosesOnEscapeOrAClickOutsideAndOpensTheMapChosen()
        If RanAsProgram(Me) Then Return
        Start()
        Globals.AddRecentFile(MakeMap("first"))
        ' The menu opens at the right edge of the task pane's Recent Files button, the map its first item.
        Dim button As Point = Main.OwnerButton13.PointToScreen(New Point(5, 5))
        ' Each click is a move, a left click and a one-second pause for the menu to react.
        Dim click = Function(p As Point) String.Format("mousemove {0} {1} click 1 sleep 1 ", p.X, p.Y)
        ' The first menu item lies 20 pixels past the button's right edge, where the menu opens.
        Dim item As String = click(button + New Size(Main.OwnerButton13.Width + 20, 0))
        ' Escape closes the menu before the item's point is clicked, so nothing opens.
        UserDoes(click(button) & "key Escape sleep 1 " & item)
        Assert.Empty(Lists())
        ' A click on textBox1, outside the menu, closes it the same way.
        UserDoes(click(button) & click(Main.textBox1.PointToScreen(New Point(5, 5))) & item)
        Assert.Empty(Lists())
        UserDoes(click(button) & item)
        Assert.Single(Lists())
    End Sub

    <Fact>
    Public Sub RecentFilesKeepTheLatestFirstOnceEachAndAreSavedWithTheSettings()
        If RanAsProgram(Me) Then Return
        File.Delete(Globals.SettingsFile)
        ' Clears the ten slots the list holds, so entries from earlier runs cannot shift the
        ' results.
        Array.Clear(Globals.RecentFileFilenames, 0, 10)
        ' Adding "a" again moves it to the front instead of listing it twice: a, b, c, a gives a,
        ' c, b.
        For Each name As String In {"a", "b", "c", "a"}
            Globals.AddRecentFile(name)
        Next
        Assert.Equal({"a", "c", "b", Nothing}, Globals.RecentFileFilenames.Take(4))
        ' Removing slot 1 ("c") shifts the rest up and fills the last slot, 9, with an empty
        ' string.
        Globals.RemoveRecentFile(1)
        Assert.Equal({"a", "b", Nothing}, Globals.RecentFileFilenames.Take(3))
        Assert.Equal("", Globals.RecentFileFilenames(9))
        Globals.LayoutString = "x"
        ' The list and layout are saved, then changed, so LoadGlobals must bring back the saved
        ' values.
        Globals.SaveGlobals(False)
        Globals.RecentFileFilenames(0) = "z"
        Globals.LayoutString = "NULL"
        Globals.LoadGlobals()
        Assert.Equal({"a", "b"}, Globals.RecentFileFilenames.Take(2))
        Assert.Equal("x", Globals.LayoutString)
    End Sub
End Class
