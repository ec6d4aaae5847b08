' Builds and manages the tag-editing side of the main window. Selecting a tree node locates its
' tag in the current map, hosts a new MapGUI editor in Panel5 and moves that editor's progress bar
' into the status panel; string-list streams raised by the editor are routed to the string editor
' form. Other handlers keep menu check marks matched to panel, toolbar and task-page visibility,
' and switch renderers for theme changes. A tag queue is kept as two parallel lists, TagQueueItems
' and ListBox1.Items, that share one index. Map-info streams are parsed by reading a 4-byte count,
' a table of sizes and then the UTF-16 strings.
#Region " Imports "

Imports HTCLib
Imports System.IO
Imports ConversionLib
Imports System.Reflection.Assembly
Imports System.Text.UnicodeEncoding

Imports TD.SandBar
Imports System.Drawing.Drawing2D
Imports System.Drawing.Imaging
Imports XPCommonControls
#End Region

Namespace DefaultNamespace
Partial Public Class MainForm
    Inherits System.Windows.Forms.Form

#Region " Windows Form Designer generated code "

#End Region




    ''' <summary>
    ''' Resolves the selected node to a tag ID and rebuilds the editor for it. Only a node whose
    ''' parent is a top-level node of the current tree is matched; any other selection falls through
    ''' to the placeholder at the end.
    ''' </summary>
    Private Sub RefreshTagProperties()

        Dim CurrentTagID As Integer
        Dim CurrentFileData As HTCLib.TreeViewEX.TreeNode
        Dim CurrentCategory As HTCLib.TreeViewEX.TreeNode
        Dim pt As Point
        For Each CurrentFileData In treeView1(CurrentFileIndex).Nodes
            If CurrentFileData Is treeView1(CurrentFileIndex).SelectedNode.Parent Then
                For Each CurrentCategory In CurrentFileData.Nodes
                    If CurrentCategory.Index = treeView1(CurrentFileIndex).SelectedNode.Index Then
                        ' Val reads the node's value as a number, so a non-numeric value gives tag
                        ' ID 0.
                        CurrentTagID = Val(CurrentCategory.NodeValue)
                        ' Stores the located tag on the tree so the queue and map-info handlers
                        ' can read it later through TagID.
                        treeView1(CurrentFileIndex).TagID = MapArray(CurrentFileIndex).LocateByID(CurrentTagID)
                        ' Enables adding this tag to the queue, now that TagID holds a located
                        ' tag.
                        Me.OwnerButton11.Enabled = True
                        If Not mGUI Is Nothing Then mGUI = Nothing
                        Me.Panel5.Controls.Clear()
                        ' Panel5 stays hidden while the new editor is built and is shown again
                        ' just before returning.
                        Me.Panel5.Visible = False

                        If Me.TaskPaneClientPanel1.SelectedIndex = 0 Then Me.TaskPaneClientPanel1.SelectedIndex = 1
                        ' A new editor is created on each selection; the old one was dropped
                        ' above, with the panel's controls cleared.
                        mGUI = New MapGUI(MapArray(CurrentFileIndex), MapArray(CurrentFileIndex).LocateByID(CurrentTagID))
                        AddHandler mGUI.SendToStringList, AddressOf StreamToStringList
                        Me.Panel5.Controls.Add(mGUI)
                        mGUI.Top = 12
                        mGUI.Width = Me.Panel5.Width
                        mGUI.Anchor = AnchorStyles.Top Or AnchorStyles.Left Or AnchorStyles.Right

                        ' The previous editor's bar is detached and its handler removed first, so
                        ' the status panel holds one bar and OnPbarVisible is wired to the current
                        ' bar only.
                        If Not pBar Is Nothing Then
                            RemoveHandler pBar.VisibleChanged, AddressOf OnPbarVisible
                            Me.XpStatusPanel1.Controls.Remove(pBar)
                        End If
                        pBar = mGUI.ProgressBar

                        Me.XpStatusPanel1.Controls.Add(pBar)
                        pBar.Anchor = AnchorStyles.Left Or AnchorStyles.Right
                        pt.X = 120
                        pt.Y = 4
                        pBar.Location = pt
                        pBar.Width = PBar.Width - 144
                        pBar.Height = 16
                        ' With DockStyle.Fill the status panel's layout sizes and places the bar,
                        ' taking over from the location and size set above.
                        pbar.dock=dockstyle.fill
                        AddHandler pBar.VisibleChanged, AddressOf OnPbarVisible
                        Me.Panel5.Visible = True
                        Exit Sub 'Select the Edit Panel
                    End If
                Next
            End If
        Next 'treeView1
        ' Reached when no tag node matched: no editor is kept and Label3 is shown in its place.
        mGUI = Nothing
     
        
        Me.Panel5.Controls.Clear()
        Me.Panel5.Controls.Add(Label3)
    End Sub
    ''' <summary>
    ''' Receives string-list streams raised by the editor. A missing stream only shows a message;
    ''' otherwise the editor form is opened if its menu item is unchecked, or brought forward if it
    ''' is checked, before the stream is loaded into it.
    ''' </summary>
    Private Sub StreamToStringList(ByVal sender As Object, ByVal e As StringListEventArgs)
        If e.FileStream Is Nothing Then
            MsgBox("Failed to load String List")
            Exit Sub
        End If
        If (Not StringListEditorMenuItem.Checked) Then
            OpenStringListEditor(sender, New EventArgs)
        Else
            frmStringEdit.Activate()
        End If
        frmStringEdit.LoadFromStream(e.FileStream)

    End Sub


    ''' <summary>
    ''' Closes every open tree. CurrentFileIndex is set to each slot before that slot closes, so
    ''' afterwards it holds the last non-empty slot.
    ''' </summary>
    Private Sub MenuButtonItem20Activate(ByVal sender As Object, ByVal e As System.EventArgs) Handles menuButtonItem20.Activate
        Dim i As Integer
        For i = 0 To treeView1.GetUpperBound(0)
            If Not treeView1(i) Is Nothing Then
                CurrentFileIndex = i
                treeView1(i).Close()
            End If
        Next i
        
    End Sub

    ''' <summary>
    ''' ButtonItem4 and ButtonItem5 show panel2 or panel1, one at a time, and keep their check marks
    ''' opposite.
    ''' </summary>
    Private Sub ButtonItem4Activate(ByVal sender As Object, ByVal e As System.EventArgs) Handles ButtonItem4.Activate
        Me.panel2.Visible = True
        Me.panel1.Visible = False
        ButtonItem4.Checked = True
        ButtonItem5.Checked = False
        
    End Sub

    Private Sub ButtonItem5Activate(ByVal sender As Object, ByVal e As System.EventArgs) Handles ButtonItem5.Activate
        Me.panel1.Visible = True
        Me.panel2.Visible = False
        ButtonItem5.Checked = True
        ButtonItem4.Checked = False
        
    End Sub

    Private Sub MenuButtonItem22Activate(ByVal sender As Object, ByVal e As System.EventArgs)
        
    End Sub

    ''' <summary>
    ''' Picks a renderer by comparing the sender's text with each theme item's text, then checks
    ''' that item and unchecks the other two. Both the SandBar support renderer and the manager get
    ''' fresh instances.
    ''' </summary>
    Private Sub PickTheme(ByVal sender As Object, ByVal e As System.EventArgs) Handles menuButtonItem22.Activate, menuButtonItem23.Activate, menuButtonItem24.Activate
        Dim lol As String = sender.Text
        Select Case lol
            Case menuButtonItem22.Text
                menuButtonItem22.Checked = True
                menuButtonItem23.Checked = False
                menuButtonItem24.Checked = False
                SandBarSupport.Renderer = New Office2002Renderer
                sandBarManager1.Renderer = New Office2002Renderer


            Case menuButtonItem23.Text
                menuButtonItem23.Checked = True
                menuButtonItem22.Checked = False
                menuButtonItem24.Checked = False
                SandBarSupport.Renderer = New Office2003Renderer
                sandBarManager1.Renderer = New Office2003Renderer


            Case menuButtonItem24.Text
                menuButtonItem24.Checked = True
                menuButtonItem23.Checked = False
                menuButtonItem22.Checked = False
                SandBarSupport.Renderer = New WhidbeyRenderer
                sandBarManager1.Renderer = New WhidbeyRenderer

        End Select
        ' The second assignment of each pair wins, leaving MinimumSize one pixel larger than the
        ' size read here; Windows Forms grows a control to its MinimumSize, so each bar grows by
        ' one pixel on every theme change.
        ContainerBar1.MinimumSize = New Size(ContainerBar1.Width - 1, ContainerBar1.Height - 1)
        ContainerBar1.MinimumSize = New Size(ContainerBar1.Width + 1, ContainerBar1.Height + 1)
        ContainerBar2.MinimumSize = New Size(ContainerBar2.Width - 1, ContainerBar2.Height - 1)
        ContainerBar2.MinimumSize = New Size(ContainerBar2.Width + 1, ContainerBar2.Height + 1)
    End Sub
    ''' <summary>
    ''' Each item's check mark shows the current visibility, as set by CheckOpenPanels, so a checked
    ''' item hides its bar or toolbar and an unchecked one shows it. The sender's check is then
    ''' flipped to match the new state.
    ''' </summary>
    Private Sub ShowHidePanels(ByVal sender As Object, ByVal e As System.EventArgs) Handles menuButtonItem25.Activate, menuButtonItem26.Activate, menuButtonItem32.Activate, menuButtonItem33.Activate
        Dim lol As String = sender.Text
        Select Case lol
        Case menuButtonItem25.Text
            If sender.Checked = True Then
                Me.ContainerBar1.Visible = False
            Else
                Me.ContainerBar1.Visible = True
            End If
        Case menuButtonItem26.Text
            If sender.Checked = True Then
                Me.ContainerBar2.Visible = False
            Else
                Me.ContainerBar2.Visible = True
            End If
            Case menuButtonItem32.Text
                If sender.Checked = True Then
                    Me.toolBar2.Visible = False
                Else
                    Me.toolBar2.Visible = True
                End If

            Case menuButtonItem33.Text
                If sender.Checked = True Then
                    Me.toolBar1.Visible = False
                Else
                    Me.toolBar1.Visible = True
                End If
        End Select
        If sender.Checked = True Then
            sender.Checked = False
        Else
            sender.Checked = True
        End If
    End Sub
    ''' <summary>
    ''' Runs before the menu opens so every check mark matches the real visibility of its bar, and
    ''' of the selected task page.
    ''' </summary>
    Private Sub CheckOpenPanels(ByVal sender As Object, ByVal e As TD.SandBar.MenuPopupEventArgs) Handles menuBarItem3.BeforePopup
        If ContainerBar1.Visible = True Then
            menuButtonItem25.Checked = True
        Else : menuButtonItem25.Checked = False
        End If
        If ContainerBar2.visible=true Then 
            menuButtonItem26.checked=true
        Else : menuButtonItem26.checked=false
            end if
        If toolbar1.visible=true Then 
            menuButtonItem33.checked=true
        Else : menuButtonItem33.checked=false
            end if
        If toolbar2.visible=true Then 
            menuButtonItem32.checked=true
        Else : menuButtonItem32.checked=false
        End If

        With TaskPaneClientPanel1
            ' Page 0 is marked by MenuButtonItem16, page 1 by MenuButtonItem14 and page 2 by
            ' MenuButtonItem13; any other index leaves the marks unchanged.
            Select Case .SelectedIndex
                Case 0
                    MenuButtonItem16.Checked = True
                    MenuButtonItem13.Checked = False
                    MenuButtonItem14.checked = False
                Case 1
                    MenuButtonItem16.Checked = False
                    MenuButtonItem13.Checked = False
                    MenuButtonItem14.checked = True
                Case 2
                    MenuButtonItem16.Checked = False
                    MenuButtonItem13.Checked = True
                    MenuButtonItem14.checked = False
            End Select
        End With

    End Sub

    ''' <summary>
    ''' A toolbar button's Tag holds a 1-based slot in treeView1, so Tag 3 activates treeView1(2); a
    ''' Tag of 0 or less activates no tree.
    ''' </summary>
    Private Sub ItemSelected(ByVal sender As Object, ByVal e As TD.SandBar.ToolBarItemEventArgs) Handles toolBar1.ButtonClick
        If e.Item.Tag > 0 Then
            treeView1(e.Item.Tag - 1).Activate()
        End If

    End Sub

    Private Sub ExtractSingleTag(ByVal sender As Object, ByVal e As System.EventArgs) Handles menuButtonItem28.Activate
        ' Needs an editor to exist; CheckExtractCapability enables menuButtonItem27 only while
        ' mGUI is set.
        mGUI.ExportTag(True, False)
    End Sub

    Private Sub MenuButtonItem29Activate(ByVal sender As Object, ByVal e As System.EventArgs) Handles menuButtonItem29.Activate
        mGUI.ExportTag(True, True)
    End Sub

    Private Sub CheckExtractCapability(ByVal sender As Object, ByVal e As TD.SandBar.MenuPopupEventArgs) Handles menuBarItem2.BeforePopup
        If IsNothing(mGUI) Then
            menuButtonItem27.Enabled = False
        Else
            menuButtonItem27.Enabled = True
        End If
        ' The check on menuItem10 mirrors the current tree's ReversedTagNames setting.
        If Not treeView1(CurrentFileIndex) Is Nothing Then menuItem10.Checked = treeView1(CurrentFileIndex).ReversedTagNames

    End Sub
    Private Sub ButtonItem1Activate(ByVal sender As Object, ByVal e As System.EventArgs)
        frmArchive.Activate()
    End Sub
    Private Sub ButtonItem2Activate(ByVal sender As Object, ByVal e As System.EventArgs)
        frmStringEdit.Activate()

    End Sub

    ''' <summary>
    ''' Wired to both buttons, so each copies textBox4; passing True keeps the text on the clipboard
    ''' after the program exits.
    ''' </summary>
    Private Sub OwnerButton4_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ownerButton4.Click, OwnerButton3.Click
        Clipboard.SetDataObject(textBox4.Text, True)
    End Sub
    Private Sub OwnerButton3_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
        Clipboard.SetDataObject(textBox3.Text, True)
    End Sub

    Private Sub OwnerButton6_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles OwnerButton6.Click
        Clipboard.SetDataObject(textBox5.Text, True)
    End Sub
    Private Sub OwnerButton7_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles OwnerButton7.Click
        If IsNothing(MapArray(CurrentFileIndex)) Then Exit Sub
        ' Adds the map's intMagic to the number in textBox3; Val reads leading digits and gives 0
        ' for text without them. Example: "1000" with intMagic 24 gives "1024".
        textBox4.Text = (Val(textBox3.Text) + MapArray(CurrentFileIndex).intMagic).ToString
    End Sub
    Private Sub OwnerButton8_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles OwnerButton8.Click
        If IsNothing(MapArray(CurrentFileIndex)) Then Exit Sub
        ' Subtracts intMagic from the number in textBox3 instead; nothing happens when no map is
        ' loaded in the current slot.
        textBox4.Text = (Val(textBox3.Text) - MapArray(CurrentFileIndex).intMagic).ToString
    End Sub

    Private Sub MenuButtonItem4_Activate(ByVal sender As Object, ByVal e As System.EventArgs) Handles MenuButtonItem4.Activate
        ' A new modal script editor is made each time, uses the manager's current renderer and is
        ' released once it closes.
        frmScriptEditor = New ScriptEditor.ScriptEditor
        frmScriptEditor.Renderer = sandBarManager1.Renderer
        frmScriptEditor.ShowDialog()
        frmScriptEditor = Nothing
    End Sub
  
    Private Sub menuItem10_BeforePopup(ByVal sender As Object, ByVal e As TD.SandBar.MenuPopupEventArgs) Handles menuItem10.BeforePopup


    End Sub

    Private Sub MapInfoRemove(ByVal sender As Object, ByVal e As System.EventArgs)
        MapArray(CurrentFileIndex).RemoveMapInfo()
    End Sub
    ''' <summary>
    ''' Records the selected tag as the map-info tag, extracts that tag to a stream with the shared
    ''' progress bar and parses the result.
    ''' </summary>
    Private Sub SetMapInfo(ByVal sender As Object, ByVal e As System.EventArgs)
        treeView1(CurrentFileIndex).MapInfoID = treeView1(CurrentFileIndex).TagID
        LoadMapInfoFromStream(MapArray(CurrentFileIndex).ExtractToStream(treeView1(CurrentFileIndex).MapInfoID, pBar))
    End Sub
    ''' <summary>
    ''' Reads the four bytes from Index as hex digits, each padded to two; every new byte is put in
    ''' front, so byte Index+3 becomes most significant. Reverse reverses the whole passed array in
    ''' place first. Example: {0,0,1,2} with Reverse gives {2,1,0,0}, hex "00000102", result 258.
    ''' Convert.ToInt32 reads "FFFFFFFF" as -1, and an array shorter than Index+4 throws.
    ''' </summary>
    Private Function ByteToLong(ByVal bytes() As Byte, Optional ByVal Index As Long = 0, Optional ByVal Reverse As Boolean = False) As Long
        Dim strHex As String = ""
        If Reverse Then Array.Reverse(bytes)
        For i As Integer = 0 To 3
            strHex = (IIf(2 - Len(Hex(bytes(i + Index))) = 1, "0", "") & Hex(bytes(i + Index))) & strHex
        Next
        Dim dblResult As Long
        dblResult = System.Convert.ToInt32(CStr(strHex), 16)

        Return dblResult
    End Function
    ''' <summary>
    ''' Reads a count from offset 64, then an index table starting at offset 76 with 20-byte
    ''' entries; the first 4 bytes of each entry give a string's size. The strings follow the table
    ''' back to back, at 76 + 20 × count.
    ''' </summary>
    Public Sub LoadMapInfoFromStream(ByVal st As IO.Stream)
        Dim HeaderReader As New BinaryReader(st)
        HeaderReader.BaseStream.Seek(0, 0) 'Seek to the beginning of stream
        Dim Count As Integer
        Dim item As Integer
        Try
            st.Seek(64, 0)

            Dim Encoder As New System.Text.UnicodeEncoding()
            ' The count is read big-endian, because Reverse flips the 4 bytes just read.
            Dim StringSize As Long = ByteToLong(HeaderReader.ReadBytes(4), 0, True)
            Count = 20
            st.Seek(72, 0)
            Dim temp As String
            Dim temparray() As Byte = New Byte() {0}
            ' Example: a count of 3 puts the first string at 76 + 60 = 136.
            Dim nextPosition As Long = 76 + Count * StringSize
            Dim Stringz(0 To 4) As String
            'Parse through the index read each size and move foward
            For item = 0 To StringSize - 1
                st.Seek(76 + Count * item, 0)
                Dim tempSize As Long = ByteToLong(HeaderReader.ReadBytes(4), 0, True)
                st.Seek(nextPosition, 0)
                ReDim temparray(0 To tempSize - 1)
                ' Reads size − 2 bytes as UTF-16 text and then skips 2 bytes, so a size of 10 at
                ' offset 136 reads four characters and the next string starts at 146. A size of 0
                ' or 1 makes ReadBytes throw, which ends up in the Catch.
                temparray = HeaderReader.ReadBytes(tempSize - 2)
                nextPosition = (st.Position + 2)
                temp = Encoder.GetString(temparray)
                Stringz(item) = temp

                ' At most five strings are read, matching the bounds of Stringz.
                If item = 4 Then Exit For
            Next
            HeaderReader.Close()
        Catch
            MsgBox("String list appears to be corrupt")
            HeaderReader.Close()
        End Try
    End Sub

    ''' <summary>
    ''' Accepts a drag only when it carries file paths; the dropped paths are passed together to
    ''' OpenFiles.
    ''' </summary>
    Private Sub MainForm_DragEnter(ByVal sender As Object, ByVal e As System.Windows.Forms.DragEventArgs) Handles Me.DragEnter
        If e.Data.GetDataPresent(DataFormats.FileDrop) Then
            e.Effect = DragDropEffects.All
        End If
    End Sub
    Private Sub MainForm_DragDrop(ByVal sender As Object, ByVal e As System.Windows.Forms.DragEventArgs) Handles Me.DragDrop
        If e.Data.GetDataPresent(DataFormats.FileDrop) Then
            Dim sFiles() As String = CType(e.Data.GetData(DataFormats.FileDrop), String())
            OpenFiles(sFiles)
        End If
    End Sub

 

    ''' <summary>
    ''' Menu items 16, 14 and 13 act as one radio group for the task pages; 14 selects page 1 and 13
    ''' selects page 2.
    ''' </summary>
    Private Sub MenuButtonItem14_Activate(ByVal sender As Object, ByVal e As System.EventArgs) Handles MenuButtonItem14.Activate
        Me.MenuButtonItem16.Checked = False
        Me.MenuButtonItem14.Checked = True
        Me.MenuButtonItem13.Checked = False
        TaskPaneClientPanel1.SelectedIndex = 1
    End Sub

    Private Sub MenuButtonItem13_Activate(ByVal sender As Object, ByVal e As System.EventArgs) Handles MenuButtonItem13.Activate
        Me.MenuButtonItem16.Checked = False
        Me.MenuButtonItem14.Checked = False
        Me.MenuButtonItem13.Checked = True
        TaskPaneClientPanel1.SelectedIndex = 2
        
    End Sub

   
    ''' <summary>
    ''' Repaints the whole page after a resize rather than only the newly exposed area.
    ''' </summary>
    Private Sub TaskPage2_Resize(ByVal sender As Object, ByVal e As System.EventArgs) Handles TaskPage2.Resize
        Me.TaskPage2.Invalidate()
    End Sub

    Private Sub ScrollPanel1_Resize(ByVal sender As Object, ByVal e As System.EventArgs) Handles ScrollPanel1.Resize
        ' Panel3 follows the scroll panel's height less 37, but never goes below 244: a height of
        ' 300 gives 263, while 250 would give 213 and is raised to 244.
        If Me.ScrollPanel1.Height - 37 < 244 Then
            Panel3.Height = 244
        Else
            Panel3.Height = Me.ScrollPanel1.Height - 37
        End If
    End Sub

    ''' <summary>
    ''' Restores the toolbar layout from the embedded resource "&lt;assembly name&gt;.layout.cfg",
    ''' read as one length-prefixed string; if that resource is missing, nothing changes.
    ''' </summary>
    Private Sub MenuButtonItem15_Activate(ByVal sender As Object, ByVal e As System.EventArgs) Handles MenuButtonItem15.Activate
        Dim s As System.IO.Stream
        Dim Assembly As System.Reflection.Assembly = GetExecutingAssembly
        Dim strName As String = Assembly.GetName().Name.ToString()
        s = Assembly.GetManifestResourceStream(strName & ".layout.cfg")
        If Not s Is Nothing Then
            Dim HeaderReader As New BinaryReader(s)
            Me.sandBarManager1.SetLayout(HeaderReader.ReadString)
            HeaderReader.Close()

        End If
    End Sub

    ''' <summary>
    ''' Queues the current tag. An entry with the same map slot and tag ID is only selected again,
    ''' so each tag appears at most once; a new entry is appended to both lists at the same index.
    ''' </summary>
    Private Sub OwnerButton11_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles OwnerButton11.Click
        Dim tmp As New TagQueueItem
        Dim item As TagQueueItem

        If TagQueueItems Is Nothing Then
            TagQueueItems = New ArrayList
        Else


            For Each item In TagQueueItems
                If item.MapIndex = CurrentFileIndex AndAlso item.TagID = treeView1(CurrentFileIndex).TagID Then
                    ListBox1.SelectedIndex = TagQueueItems.IndexOf(item)
                    Exit Sub
                End If
            Next

        End If

        tmp.MapIndex = CurrentFileIndex
        tmp.Name = MapArray(CurrentFileIndex).indexItem(treeView1(CurrentFileIndex).TagID).filePath
        tmp.TagID = treeView1(CurrentFileIndex).TagID
        tmp.Recursive = False
        TagQueueItems.Add(tmp)
        ListBox1.Items.Add(MapArray(CurrentFileIndex).MapName & " - " & tmp.Name)
        ListBox1.SelectedIndex = ListBox1.Items.Count - 1


        OwnerButton9.Enabled = True
        OwnerButton10.Enabled = True
    End Sub

    Private Sub OwnerButton12_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles OwnerButton12.Click

        ' The item is removed from TagQueueItems first, while SelectedIndex still points at the
        ' row; removing the row from the list box changes the selection.
        TagQueueItems.RemoveAt(ListBox1.SelectedIndex)
        ListBox1.Items.RemoveAt(ListBox1.SelectedIndex)
        ' With the queue empty, the buttons that need entries are turned off; otherwise the last
        ' row is selected.
        If ListBox1.Items.Count = 0 Then
            OwnerButton9.Enabled = False
            OwnerButton10.Enabled = False
            OwnerButton12.Enabled = False
        Else
            ListBox1.SelectedIndex = ListBox1.Items.Count - 1
        End If
        

    End Sub

    ''' <summary>
    ''' Fills the detail boxes from the selected queue entry, reading its map name and tag class
    ''' through MapArray; with no selection they are cleared and the remove button is turned off.
    ''' </summary>
    Private Sub ListBox1_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles ListBox1.SelectedIndexChanged
        OwnerButton12.Enabled = ListBox1.SelectedIndex > -1
        If ListBox1.SelectedIndex > -1 Then
            XpTextBox1.Text = DirectCast(TagQueueItems(ListBox1.SelectedIndex), TagQueueItem).Name
            XpTextBox2.Text = MapArray(DirectCast(TagQueueItems(ListBox1.SelectedIndex), TagQueueItem).MapIndex).MapName

            XpTextBox3.Text = MapArray(DirectCast(TagQueueItems(ListBox1.SelectedIndex), TagQueueItem).MapIndex).indexItem(DirectCast(TagQueueItems(ListBox1.SelectedIndex), TagQueueItem).TagID).tagClass

            OwnerCheckbox1.Checked = DirectCast(TagQueueItems(ListBox1.SelectedIndex), TagQueueItem).Recursive
        Else
            XpTextBox1.Text = ""
            XpTextBox2.Text = ""
            XpTextBox3.Text = ""
            OwnerCheckbox1.Checked = False
        End If

    End Sub

    ''' <summary>
    ''' Writes the checkbox state into the selected entry by building a new item from its fields and
    ''' storing it in the same slot. Only that row's rectangle is then repainted. It does nothing
    ''' with no selection.
    ''' </summary>
    Private Sub OwnerCheckbox1_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles OwnerCheckbox1.CheckedChanged
        Dim tmp As New TagQueueItem
        If ListBox1.SelectedIndex = -1 Then Exit Sub
        tmp.MapIndex = DirectCast(TagQueueItems(ListBox1.SelectedIndex), TagQueueItem).MapIndex
        tmp.Name = DirectCast(TagQueueItems(ListBox1.SelectedIndex), TagQueueItem).Name

        tmp.TagID = DirectCast(TagQueueItems(ListBox1.SelectedIndex), TagQueueItem).TagID

        tmp.Status = DirectCast(TagQueueItems(ListBox1.SelectedIndex), TagQueueItem).Status
        tmp.Recursive = OwnerCheckbox1.Checked
        TagQueueItems.Item(ListBox1.SelectedIndex) = tmp
        ListBox1.Invalidate(New Region(ListBox1.GetItemRectangle(ListBox1.SelectedIndex)))

    End Sub

    ''' <summary>
    ''' Empties both parallel lists together so their indexes stay aligned, and resets the detail
    ''' fields.
    ''' </summary>
    Private Sub OwnerButton10_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles OwnerButton10.Click
        ListBox1.Items.Clear()
        TagQueueItems.Clear()
        OwnerButton9.Enabled = False
        OwnerButton10.Enabled = False
        XpTextBox1.Text = ""
        XpTextBox2.Text = ""
        XpTextBox3.Text = ""
        OwnerCheckbox1.Checked = False
        
    End Sub
End Class
End Namespace
