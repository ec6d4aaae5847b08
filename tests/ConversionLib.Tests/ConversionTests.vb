' Builds a three-tag map with TestMap for each test, opens it through Map and checks the reader's
' header and index values, MapGUI's fields, single and recursive export, the stream sent to the
' string list editor, the open failures, and the script commands traced on a known block. A timer
' running from construction closes any ErrorHandler or Warning dialog and records its text, so a
' failing conversion cannot stall a test. Several tests return at once when RanAsProgram() is
' true.
Imports System.IO
Imports System.Text
Imports System.Xml.Linq
Imports ConversionLib
Imports ConversionLib.TagConversion
Imports Xunit

''' <summary>
''' The map reader and the tag conversion on a map the tests make: tag 1 a string list (ustr) with
''' two strings, tag 2 a tag collection (tagc) that refers to it, tag 3 a class with no shipped
''' script ("cmds"), whose block the command tests convert by their own script.
''' </summary>
Public Class ConversionTests
    Implements IDisposable

    ''' <summary>
    ''' A random folder, made while the fields are set up, holds the map and every exported file;
    ''' Dispose deletes it whole.
    ''' </summary>
    Private ReadOnly Folder As String = Directory.CreateDirectory(Path.Combine(Path.GetTempPath(), Path.GetRandomFileName())).FullName
    Private ReadOnly MapFile As String = Path.Combine(Folder, "test.map")
    ''' <summary>
    ''' Exports and parses report progress to Bar; Host gives the MapGUI instances a parent.
    ''' </summary>
    Private ReadOnly Host As New Form
    Private ReadOnly Bar As New ProgressBar
    Private ReadOnly Strings() As String = {"Test Map", "Made by the tests"}
    Private ReadOnly m As New Map
    Private ReadOnly StringsID, CollectionID As Integer
    ''' <summary>
    ''' The text of each error or warning the conversion showed; the dialog is closed at once, so a
    ''' test that meets one goes on and fails on its result.
    ''' </summary>
    Private ReadOnly Shown As New List(Of String)
    ''' <summary>
    ''' A Windows Forms timer ticks from the message loop, which a modal dialog keeps running, so it
    ''' can close a dialog while the call that opened it waits.
    ''' </summary>
    Private ReadOnly DialogCloser As New Timer With {.Interval = 50, .Enabled = True}

    Public Sub New()
        AddHandler DialogCloser.Tick, Sub()
                                          For Each f As Form In Application.OpenForms
                                              If TypeOf f Is ErrorHandler OrElse TypeOf f Is Warning Then
                                                  Shown.Add(f.Controls.Find(If(TypeOf f Is ErrorHandler, "ErrorDescription", "label1"), True)(0).Text)
                                                  f.Close()
                                                  ' Closing a form changes Application.OpenForms, so
                                                  ' the loop stops after one; any other dialog is
                                                  ' closed on a later tick.
                                                  Exit For
                                              End If
                                          Next
                                      End Sub
        Host.Controls.Add(Bar)
        Dim t As New TestMap
        Dim texts(1) As Integer
        For i As Integer = 0 To 1
            ' Each string is UTF-16 with a two-byte terminator: Test Map is 9 chars or 18 bytes,
            ' the second 18 chars or 36 bytes, the sizes in the blocks below.
            texts(i) = t.Add(Encoding.Unicode.GetBytes(Strings(i) & ChrW(0)))
        Next
        ' Two 20-byte string blocks, each its byte count, two zero ints, the text's address and a
        ' zero; the list meta is count 2 and the blocks' address.
        Dim blocks As Integer = t.Add(TestMap.Ints(18, 0, 0, texts(0), 0, 36, 0, 0, texts(1), 0))
        StringsID = t.AddTag("ustr", "test\strings", t.Add(TestMap.Ints(2, blocks, 0)))
        ' Two 16-byte references: the first gives a class value and StringsID, the second class -1
        ' and ID -1, the null reference.
        blocks = t.Add(TestMap.Ints(&H75737472, 0, 0, StringsID, -1, 0, 0, -1))
        CollectionID = t.AddTag("tagc", "test\collection", t.Add(TestMap.Ints(2, blocks, 0)))

        ' The command block: 88 bytes, its reflexive at 64 holds two 8-byte blocks, the one at 76 none.
        Dim children As Integer = t.Add(Concat(BitConverter.GetBytes(1.0F), TestMap.Ints(&HA0B0C0D), BitConverter.GetBytes(2.0F), TestMap.Ints(&HA0B0C0D)))
        t.AddTag("cmds", "test\commands", t.Add(Concat(
            New Byte() {1, 2, 3, 4, 1, 2, 3, 4, 1, 2, 3, 4, 5, 6, 7, 8, 1, 2, 3, 4, 255, 255, 255, 255, 255, 255, 255, 255, 255, 255, 255, 255},
            TestMap.Ints(5, 6, &HB0009, 1, 2, &H40003),
            BitConverter.GetBytes(1.5F), BitConverter.GetBytes(10.0F),
            TestMap.Ints(2, children, 0, 0, 0, 0))))
        ' The map header names the string list as the map info, which
        ' MapInfoNamedInTheHeaderIsReadAndRemoved reads back.
        t.MapInfoID = StringsID
        t.Save(MapFile)
    End Sub

    Public Sub Dispose() Implements IDisposable.Dispose
        If m.fs IsNot Nothing Then m.CloseFile()
        DialogCloser.Dispose()
        Host.Dispose()
        Directory.Delete(Folder, True)
    End Sub

    Private Shared Function Concat(ByVal ParamArray parts()() As Byte) As Byte()
        Dim all As New List(Of Byte)
        For Each part As Byte() In parts
            all.AddRange(part)
        Next
        Return all.ToArray()
    End Function

    ''' <summary>
    ''' On a little-endian host the reversed bytes match the big-endian fields of an exported tag.
    ''' </summary>
    Private Function BigEndian(ByVal value As Integer) As Byte()
        Dim bytes() As Byte = BitConverter.GetBytes(value)
        Array.Reverse(bytes)
        Return bytes
    End Function

    ''' <summary>
    ''' The tag file header: the class at 36, the big-endian revision at 56, "blam" at 60.
    ''' </summary>
    Private Function Header(ByVal tagClass As String, ByVal revision As Byte) As Byte()
        Dim bytes(63) As Byte
        Encoding.ASCII.GetBytes(tagClass).CopyTo(bytes, 36)
        ' The revision is a Byte, so it fills byte 57, the low byte of the big-endian value at 56.
        bytes(57) = revision
        Encoding.ASCII.GetBytes("blam").CopyTo(bytes, 60)
        Return bytes
    End Function

    Private Function ExpectedStringList() As Byte()
        ' The exported ustr: header, count 2 big-endian, the cleared address, each string block
        ' with its size big-endian and the rest zero, then both strings with their terminators.
        Return Concat(Header("ustr", 1), BigEndian(2), New Byte(7) {},
                      BigEndian(18), New Byte(15) {}, BigEndian(36), New Byte(15) {},
                      Encoding.Unicode.GetBytes(Strings(0) & ChrW(0) & Strings(1) & ChrW(0)))
    End Function

    Private Sub Open()
        ' Every test that reads the map goes through here, so a map that opens as another kind or
        ' fails to read stops the test at once.
        Assert.Equal(Map.eOpenFile.FileI_V7, m.OpenFile(MapFile))
        Assert.Equal(Map.eReadFile.Success, m.ReadFile(Map.eOpenFile.FileI_V7))
    End Sub

    Private Function FindControl(ByVal gui As MapGUI, ByVal name As String) As Control
        Return gui.Controls.Find(name, True)(0)
    End Function

    <Fact>
    Public Sub OpenListsTheTagsAndMapGUIShowsOne()
        If RanAsProgram() Then Return
        Open()
        Assert.Equal("testmap", m.MapName)
        Assert.Equal("01.00.00.0609", m.fileHeader.builddate)
        Assert.Equal(TestMap.Magic, m.intMagic)
        Assert.Equal(3, m.indexHeader.tagcount)
        Assert.Equal(New String() {"ustr", "tagc", "cmds"}, Array.ConvertAll(m.cTagTypes, Function(t) t.tag))
        Assert.Equal(New String() {"unicode_string_list", "tag_collection", "cmds"}, Array.ConvertAll(m.cTagTypes, Function(t) t.name))
        ' Index entries count from 1: the string list is 1, the collection 2, the commands tag 3.
        Assert.Equal(2, m.LocateByID(CollectionID))
        Assert.False(m.IsID(0))
        Assert.Equal(New String() {"test\collection"}, m.GetTagFilenames("tagc"))
        ' A meta runs to the next one: ustr's (12 bytes) is followed by its path and tagc's blocks;
        ' the last runs to the end of the tag data, past its path.
        Assert.Equal(12 + 13 + 32, m.indexItem(1).estimatedMetaSize)
        Assert.Equal(88 + 14, m.indexItem(3).estimatedMetaSize)

        Dim gui As New MapGUI(m, 1)
        Host.Controls.Add(gui)
        ' And &HFFFFFFFFL turns a negative Int32 ID into its unsigned 32-bit value, which the
        ' label shows with the offset IndexOffset + 40.
        Assert.Equal(CStr(CLng(StringsID) And &HFFFFFFFFL) & " @ 0x" & Hex(TestMap.IndexOffset + 40), FindControl(gui, "lblID").Text)
        Assert.Equal("ustr", FindControl(gui, "cTag3").Text)
        Assert.Equal("", FindControl(gui, "cTag1").Text)
        Assert.Equal("test\strings", FindControl(gui, "txtFilename").Text)
        Assert.Equal(Hex(m.indexItem(1).magic_metadata_offset), FindControl(gui, "txtMetaOffset").Text)
        Assert.Equal("57 bytes", FindControl(gui, "lblMetaSize").Text)
        Assert.Equal("unicode_string_list", FindControl(gui, "textBox4").Text)
        Assert.True(gui.CanExport())
        ' OwnerButton7 sends the string list to its editor, as
        ' SendToStringListEditorCarriesTheConvertedTag clicks it.
        Assert.True(FindControl(gui, "OwnerButton7").Enabled)
    End Sub

    <Fact>
    Public Sub MapInfoNamedInTheHeaderIsReadAndRemoved()
        Open()
        Assert.True(m.fileHeader.hasInfo)
        Assert.Equal(1, m.fileHeader.mapinfoTagID)
        m.RemoveMapInfo()
        ' Closing and opening again shows the removal reached the file, not only the Map in
        ' memory.
        m.CloseFile()
        Open()
        Assert.False(m.fileHeader.hasInfo)
    End Sub

    <Fact>
    Public Sub ExportTagConvertsOneTagByItsScript()
        If RanAsProgram() Then Return
        Open()
        Dim file As String = Path.Combine(Folder, "strings.unicode_string_list")
        ' A file name, no folder and no recursion: only tag 1 is written, to that exact path.
        m.ExportTag(1, file, "", False, Bar, False)
        Assert.Equal(ExpectedStringList(), IO.File.ReadAllBytes(file))
    End Sub

    <Fact>
    Public Sub RecursiveExportWritesTheReferencedTagsIntoAFolderTree()
        If RanAsProgram() Then Return
        Open()
        ' No file name but a folder, recursive: each tag goes under Folder by its own path, the
        ' collection first, then the string list it refers to.
        m.ExportTag(2, "", Folder, True, Bar, True)
        Dim collection As String = Path.Combine(Folder, "test", "collection.tag_collection")
        Dim strings As String = Path.Combine(Folder, "test", "strings.unicode_string_list")
        Assert.Equal(New String() {Folder & "\test\collection.tag_collection", Folder & "\test\strings.unicode_string_list"}, m.LastTagList.ToArray())
        ' The reference keeps its class, its path's length (big-endian) and path; the ID becomes -1.
        ' The null reference stays null.
        Assert.Equal(Concat(Header("tagc", 0), BigEndian(2), New Byte(7) {},
                            Encoding.ASCII.GetBytes("ustr"), New Byte(3) {}, BigEndian(12), BigEndian(-1),
                            BigEndian(-1), New Byte(7) {}, BigEndian(-1),
                            Encoding.ASCII.GetBytes("test\strings" & ChrW(0))), IO.File.ReadAllBytes(collection))
        Assert.Equal(ExpectedStringList(), IO.File.ReadAllBytes(strings))
    End Sub

    ''' <summary>
    ''' Two collections that refer to each other, extracted over files already there with
    ''' Overwrite checked: each is written and the extraction ends.
    ''' </summary>
    <Fact>
    Public Sub RecursiveExportOverwritingTagsThatReferToEachOtherEnds()
        If RanAsProgram() Then Return
        Dim t As New TestMap
        For i As Integer = 0 To 1
            ' Each tag holds one reference: tag 0's ID is &HE1740000 + &H10001 and tag 1's is
            ' &HE1740000, and the files checked below show each names the other's path.
            t.AddTag("tagc", "pair\" & i, t.Add(TestMap.Ints(1, t.Add(TestMap.Ints(&H74616763, 0, 0, &HE1740000 + (1 - i) * &H10001)), 0)))
        Next
        t.Save(MapFile)
        Directory.CreateDirectory(Path.Combine(Folder, "pair"))
        For i As Integer = 0 To 1
            IO.File.WriteAllText(Path.Combine(Folder, "pair", i & ".tag_collection"), "old")
        Next
        Dim answer As New Timer With {.Interval = 50, .Enabled = True}
        AddHandler answer.Tick, Sub()
                                    ' Ticks the box the summary calls Overwrite and closes the
                                    ' dialog; ToArray copies the forms first because closing
                                    ' changes OpenForms.
                                    For Each f As ExtractOptions In Application.OpenForms.OfType(Of ExtractOptions)().ToArray()
                                        DirectCast(f.Controls.Find("checkBox1", True)(0), CheckBox).Checked = True
                                        f.Close()
                                    Next
                                End Sub
        Open()
        ' Reaching the next line at all shows the cycle does not repeat without end.
        m.ExportTag(1, "", Folder, True, Bar, False)
        answer.Dispose()
        For i As Integer = 0 To 1
            ' Past the 64-byte header, the 4-byte count, the 8-byte address and the 16-byte
            ' reference lies the other tag's path with its terminator.
            Assert.Equal(Encoding.ASCII.GetBytes("pair\" & (1 - i) & ChrW(0)), IO.File.ReadAllBytes(Path.Combine(Folder, "pair", i & ".tag_collection")).Skip(64 + 12 + 16).ToArray())
        Next
    End Sub

    <Fact>
    Public Sub SendToStringListEditorCarriesTheConvertedTag()
        If RanAsProgram() Then Return
        Open()
        Dim gui As New MapGUI(m, 1)
        Host.Controls.Add(gui)
        Host.Show()
        Dim sent As Stream = Nothing
        AddHandler gui.SendToStringList, Sub(sender, e) sent = e.FileStream
        DirectCast(FindControl(gui, "OwnerButton7"), Button).PerformClick()
        ' The event carries a MemoryStream holding the same bytes ExportTag writes for tag 1.
        Assert.Equal(ExpectedStringList(), DirectCast(sent, MemoryStream).ToArray())
    End Sub

    <Fact>
    Public Sub FailuresAreReportedAsTheCallersExpect()
        If RanAsProgram() Then Return
        Assert.Equal(Map.eOpenFile.FileI_notFound, New Map().OpenFile(Path.Combine(Folder, "none.map")))
        Dim notAMap As String = Path.Combine(Folder, "zeros.map")
        File.WriteAllBytes(notAMap, New Byte(4095) {})
        Assert.Equal(Map.eOpenFile.FileI_notHaloFile, New Map().OpenFile(notAMap))

        Open()
        ' m already holds the map open, so a second Map gets FileI_InUse.
        Assert.Equal(Map.eOpenFile.FileI_InUse, New Map().OpenFile(MapFile))
        ' A class with no script: nothing to export or extract.
        Dim gui As New MapGUI(m, 3)
        Assert.False(gui.CanExport())
        Assert.Equal("", FindControl(gui, "textBox4").Text)
        ' Tag 3's class has no shipped script, so there is no export, no script name and no
        ' stream.
        Assert.Null(m.ExtractToStream(3, Bar))
    End Sub

    ''' <summary>
    ''' Each command on a small block, in the order the script editor writes a Struct's attributes
    ''' (Offset, Name, Size): swaps, clears, replaces (only where the value matches), switches, math
    ''' (read from the map, in the main block and in each child block), a struct of two blocks and
    ''' one of none.
    ''' </summary>
    <Fact>
    Public Sub ScriptCommandsApplyTheirRules()
        Open()
        Dim script As String = Path.Combine(Folder, "cmds.xml")
        Dim xml As XElement =
            <Tag Name="commands" RevisionNumber="3">
                <Struct Offset="0" Name="Main" Size="88">
                    <IntSwap Offset="0"/>
                    <ShortSwap Offset="4"/>
                    <IntSwapRange Start="8" End="16"/>
                    <ShortSwapRange Start="16" End="20"/>
                    <IntClear Offset="20"/>
                    <ShortClear Offset="24"/>
                    <ClearRange Start="28" End="30"/>
                    <ReplaceInt Offset="32" ReplaceValue="5" NewValue="7"/>
                    <ReplaceInt Offset="36" ReplaceValue="5" NewValue="7"/>
                    <ReplaceShort Offset="40" ReplaceValue="9" NewValue="10"/>
                    <ReplaceShort Offset="42" ReplaceValue="9" NewValue="10"/>
                    <SwitchInt OffsetA="44" OffsetB="48"/>
                    <SwitchShort OffsetA="52" OffsetB="54"/>
                    <Math Type="Multiply" Offset="56" Value="2" DataType="Float"/>
                    <Math Type="Divide" Offset="60" Value="4" DataType="Float"/>
                    <Struct Offset="64" Name="Children" Size="8">
                        <Math Type="Multiply" Offset="0" Value="3" DataType="Float"/>
                        <IntSwap Offset="4"/>
                    </Struct>
                    <Struct Offset="76" Name="None" Size="4">
                        <IntSwap Offset="0"/>
                    </Struct>
                </Struct>
            </Tag>
        xml.Save(script)
        Dim file As String = Path.Combine(Folder, "out.commands")
        ' ParseScript returns a Single: 0 when a command fails, as in the next test, and non-zero
        ' here.
        Assert.NotEqual(0.0F, New TagConversionScriptParser(m, Bar).ParseScript(3, script, file))

        ' Traced from the input: IntSwap turns 1,2,3,4 into 4,3,2,1; ShortSwap swaps only bytes 4
        ' and 5; IntSwapRange 8 to 16 reverses each of its two ints; ShortClear zeroes 24 and 25
        ' and ClearRange 28 and 29, so End is exclusive and the 255s at 26, 27, 30 and 31 stay.
        Dim main() As Byte = Concat(
            New Byte() {4, 3, 2, 1, 2, 1, 3, 4, 4, 3, 2, 1, 8, 7, 6, 5, 2, 1, 4, 3, 0, 0, 0, 0, 0, 0, 255, 255, 0, 0, 255, 255},
            TestMap.Ints(7, 6, &HB000A, 2, 1, &H30004),
            BitConverter.GetBytes(3.0F), BitConverter.GetBytes(2.5F))
        ' Each child's float is tripled, 1.0 to 3.0 and 2.0 to 6.0, and its int swapped to
        ' big-endian.
        Dim child() As Byte = Concat(BitConverter.GetBytes(3.0F), BigEndian(&HA0B0C0D), BitConverter.GetBytes(6.0F), BigEndian(&HA0B0C0D))
        Dim output() As Byte = IO.File.ReadAllBytes(file)
        Assert.Equal(Header("cmds", 3), output.Take(64).ToArray())
        ' 5 at 32 becomes 7 but 6 at 36 stays; the short 9 at 40 becomes 10, &HB0009 to &HB000A,
        ' while 11 at 42 is left; the ints at 44 and 48 and the shorts at 52 and 54 trade places;
        ' 1.5*2 = 3.0 and 10/4 = 2.5.
        Assert.Equal(main, output.Skip(64).Take(64).ToArray())
        ' The child blocks follow the 88-byte main block; the struct at 76 has count 0 and adds
        ' nothing, so the output ends after 16 bytes.
        Assert.Equal(child, output.Skip(64 + 88).ToArray())
    End Sub

    ''' <summary>
    ''' A command that fails stops the conversion and shows the script, its lines rebuilt from the
    ''' parser, with the failing one marked.
    ''' </summary>
    <Fact>
    Public Sub AFailingCommandShowsTheScriptAndStops()
        Open()
        Dim script As String = Path.Combine(Folder, "bad.xml")
        Dim xml As XElement =
            <Tag Name="commands" RevisionNumber="1">
                <Struct Offset="0" Name="Main" Size="8">
                    <IntSwap Offset="0"/>
                    <IntSwap Offset="400"/>
                </Struct>
            </Tag>
        xml.Save(script)
        ' The IntSwap at 400, beyond Main's 8 bytes, is the command that fails; ParseScript then
        ' returns 0 and the timer records one dialog.
        Assert.Equal(0.0F, New TagConversionScriptParser(m, Bar).ParseScript(3, script, Path.Combine(Folder, "bad.commands")))
        Dim listing As String = Assert.Single(Shown)
        ' Nodes count from 0 in document order: Tag 0, Struct 1, the first IntSwap 2, the failing
        ' one 3.
        Assert.Contains("Node Index (0 based): 3,", listing)
        ' The listing is rebuilt with four-space indents, and CRLF is folded to LF first; the
        ' match ends at Offset="400", leaving room for the mark on that line.
        Assert.Contains("<Tag Name=""commands"" RevisionNumber=""1"">" & vbLf & "    <Struct Offset=""0"" Name=""Main"" Size=""8"">" & vbLf &
                        "        <IntSwap Offset=""0""/>" & vbLf & "        <IntSwap Offset=""400""", listing.Replace(vbCrLf, vbLf))
        Assert.Contains(vbLf & "    </Struct>" & vbLf & "</Tag>", listing.Replace(vbCrLf, vbLf))
    End Sub

End Class
