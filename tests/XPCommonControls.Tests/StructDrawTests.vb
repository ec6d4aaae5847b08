' StructDraw loads scripts from XML files in a fresh temp folder, edits them through the nested
' Editor subclass, and writes them back with SaveFile("", True); the tests then compare the saved
' XML. Other tests check the child controls ScrollPanel keeps and the painted corner of an
' OwnerButton subclass. Dispose removes the temp folder.
Imports System.IO
Imports System.Xml.Linq
Imports XPCommonControls
Imports Xunit

Public Class StructDrawTests
    Implements IDisposable

    ''' <summary>
    ''' xUnit makes a new instance for each test, so each test gets its own random folder and no
    ''' test sees another's files.
    ''' </summary>
    Private ReadOnly Folder As String = Directory.CreateDirectory(Path.Combine(Path.GetTempPath(), Path.GetRandomFileName())).FullName

    ''' <summary>
    ''' StructDraw as a user works it: each click lays the script out (a paint), then presses and
    ''' releases the mouse on a row of the main structure.
    ''' </summary>
    Private Class Editor
        Inherits StructDraw

        ''' <summary>
        ''' The subclass calls the protected paint and mouse handlers directly, with no reflection.
        ''' </summary>
        Public Sub ClickRow(ByVal index As Integer)
            Using image As New Bitmap(Width, Height), g As Graphics = Graphics.FromImage(image)
                OnPaint(New PaintEventArgs(g, ClientRectangle))
            End Using
            ' Row 0 is clicked at (20, 39) and row 3 at (20, 123).
            Dim e As New MouseEventArgs(MouseButtons.Left, 1, 20, 39 + 28 * index, 0)
            OnMouseMove(e)
            OnMouseDown(e)
            OnMouseUp(e)
        End Sub
    End Class

    ''' <summary>
    ''' Every call writes script.xml in the same folder, overwriting any earlier one.
    ''' </summary>
    Private Function Write(ByVal script As XElement) As String
        Dim file As String = Path.Combine(Folder, "script.xml")
        script.Save(file)
        Return file
    End Function

    <Fact>
    Public Sub SaveWritesBackEveryKindOfCommandItLoaded()
        ' The script holds one of each command kind, a nested struct, an empty struct holding only
        ' an XML comment, an alternative script and a tool type. Comparing the text requires
        ' attributes, order and the comment to come back unchanged.
        Dim script As XElement =
            <Tag Name="bitm" RevisionNumber="7">
                <AlternativeScript Name="bitm2" Title="Other" Description="Another layout"/>
                <ToolType Name="String"/>
                <Struct Offset="0" Name="Main" Size="108">
                    <IntSwap Offset="0"/>
                    <ShortSwap Offset="4"/>
                    <IntSwapRange Start="8" End="16"/>
                    <ShortSwapRange Start="16" End="20"/>
                    <ClearRange Start="20" End="24"/>
                    <IntClear Offset="24"/>
                    <ShortClear Offset="28"/>
                    <SwitchInt OffsetA="32" OffsetB="36"/>
                    <SwitchShort OffsetA="40" OffsetB="42"/>
                    <Math Type="Multiply" Offset="44" Value="2" DataType="Float"/>
                    <RawData Type="Attribute" Offset="48" AttrType="Sound"/>
                    <RawData Type="Generic" Offset="52"/>
                    <ReplaceInt Offset="56" ReplaceValue="1" NewValue="2"/>
                    <ReplaceShort Offset="60" ReplaceValue="3" NewValue="4"/>
                    <Struct Offset="64" Name="Sequences" Size="20">
                        <TagRef Offset="0"/>
                        <Struct Offset="8" Name="Frames" Size="4"><!--Empty--></Struct>
                    </Struct>
                </Struct>
            </Tag>
        Dim file As String = Write(script)
        Dim draw As New StructDraw
        draw.LoadScript(file)
        ' The script editor saves the open script under its own name this way.
        draw.SaveFile("", True)
        Assert.Equal(script.ToString(), XElement.Load(file).ToString())
    End Sub

    <Fact>
    Public Sub EditsMoveAddAndRemoveCommandsOfTheSelectedStructure()
        Dim file As String = Write(<Tag Name="x" RevisionNumber="1">
                                       <Struct Offset="0" Name="Main" Size="12">
                                           <IntSwap Offset="0"/>
                                           <ShortSwap Offset="4"/>
                                           <TagRef Offset="8"/>
                                       </Struct>
                                   </Tag>)
        Dim draw As New Editor
        draw.LoadScript(file)
        ' Row 0 selects IntSwap, and moving it down gives ShortSwap, IntSwap, TagRef. IntClear
        ' then lands after IntSwap.
        draw.ClickRow(0)
        draw.MoveItemDown()
        ' A command added next to a selected command goes right after it.
        draw.AddToCurrentStruct(CommandSelection.EnumCommandString.IntClear)
        ' With IntClear added the rows are ShortSwap, IntSwap, IntClear, TagRef, so row 3 is
        ' TagRef, which RemoveSelected drops.
        draw.ClickRow(3)
        draw.RemoveSelected()
        draw.SaveFile("", True)
        Dim names = From c In XElement.Load(file).Element("Struct").Elements() Select c.Name.LocalName
        Assert.Equal({"ShortSwap", "IntSwap", "IntClear"}, names)
    End Sub

    <Fact>
    Public Sub SaveWithNothingOpenWritesNothing()
        Dim file As String = Path.Combine(Folder, "none.xml")
        Dim draw As New StructDraw
        ' Nothing was loaded, so even an explicit path produces no file.
        draw.SaveFile(file, True)
        Assert.False(System.IO.File.Exists(file))
    End Sub

    <Fact>
    Public Sub ScrollPanelKeepsItsStripsWhenItsControlsAreCleared()
        Dim panel As New ScrollPanel
        ' The strips survive Clear: after adding one label there are four children, not one.
        panel.Controls.Clear()
        panel.Controls.Add(New Label)
        Dim children = panel.Controls.Cast(Of Control)()
        ' The label, the two scroll strips and the marker that records the scroll offset.
        Assert.Equal(4, children.Count())
        Assert.Contains(children, Function(c) c.Dock = DockStyle.Top)
        Assert.Contains(children, Function(c) c.Dock = DockStyle.Bottom)
    End Sub

    Private Class PaintedButton
        Inherits OwnerButton

        ''' <summary>
        ''' Paints into a bitmap and returns pixel (2, 2) as ARGB, so two looks compare as integers.
        ''' </summary>
        Public Function Corner() As Integer
            Using image As New Bitmap(Width, Height), g As Graphics = Graphics.FromImage(image)
                OnPaint(New PaintEventArgs(g, ClientRectangle))
                Return image.GetPixel(2, 2).ToArgb()
            End Using
        End Function
    End Class

    <Fact>
    Public Sub PressedButtonKeepsThePushedLookUnlessDisabled()
        Dim form As New Form
        ' Far from the pointer, so the mouse gives it no hot look.
        Dim button As New PaintedButton With {.Location = New Point(-1000, -1000)}
        form.Controls.Add(button)
        Dim normal As Integer = button.Corner()
        button.Pressed = True
        Assert.NotEqual(normal, button.Corner())
        ' Disabled, a pressed button paints like an unpressed one, and the normal look returns
        ' once it is re-enabled and released.
        button.Enabled = False
        Assert.Equal(normal, button.Corner())
        button.Enabled = True
        button.Pressed = False
        Assert.Equal(normal, button.Corner())
    End Sub

    Public Sub Dispose() Implements IDisposable.Dispose
        ' Recursive, because tests leave script files in the folder.
        Directory.Delete(Folder, True)
    End Sub

End Class
