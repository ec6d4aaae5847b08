' Runs the tag export queue on the main form. Dropping a tag on ListBox1 adds a TagQueueItem to
' TagQueueItems and its caption to ListBox1.Items, so index i in one always matches index i in the
' other. Owner drawing reads the status and recursive flag from TagQueueItems by the row index.
' The export button walks the queue in order and exports each tag through its map's ExportTag. It
' stores the outcome back into the ArrayList, repaints the row, and writes every exported path to
' a chosen text file. The remaining handlers drive the recent-file menu and the shortcut links.
Imports ConversionLib
Imports HTCLib
Imports System.IO

Namespace DefaultNamespace
Partial Public Class MainForm
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' A value type held boxed in an ArrayList, so reading an element yields a copy; any change
    ''' must be assigned back to the list to be kept.
    ''' </summary>
    Public Structure TagQueueItem
        Enum Result
            Normal
            Complete
            Fail
        End Enum
        Dim TagID As Integer
        Dim Name As String
        Dim MapIndex As Integer
        Dim Recursive As Boolean
        Dim Status As Result
    End Structure

    Private Sub OwnerButton9_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles OwnerButton9.Click
        If MsgBox("Tags will be extracted to " & Globals.DefaultTagsFolder & " specified in options. Is this ok?", MsgBoxStyle.OkCancel) = MsgBoxResult.Ok Then
            saveFileDialog1.Filter = "Text Files (*.txt)|*.txt"
            Dim x As String = saveFileDialog1.Title
            saveFileDialog1.Title = "Save Tag List"
            Dim dh As String
            Dim ts As New ArrayList
            If saveFileDialog1.ShowDialog() = DialogResult.OK Then

                For i As Integer = 0 To TagQueueItems.Count - 1
                    Dim CurrentItem As TagQueueItem = TagQueueItems(i)
                    ListBox1.SelectedIndex = i
                    ' A tag can be exported only when a conversion script named after its tag
                    ' class exists under Scripts; without one the item is marked Fail and nothing
                    ' is written for it.
                    If File.Exists(Application.StartupPath & "\Scripts\" & MapArray(CurrentItem.MapIndex).indexItem(CurrentItem.TagID).tagClass & ".xml") Then
                        Dim parser As ConversionLib.TagConversion.TagConversionScriptParser
                        Dim gp As String

                        ' A recursive export writes into the tags folder and collects every file
                        ' path from the map's LastTagList. A single export builds its own file
                        ' path and records just that one.
                        If CurrentItem.Recursive Then
                            dh = Globals.DefaultTagsFolder
                            MapArray(CurrentItem.MapIndex).ExportTag(CurrentItem.TagID, "", dh, CurrentItem.Recursive, pBar, True)
                            ts.AddRange(MapArray(CurrentItem.MapIndex).LastTagList)
                        Else
                            parser = New ConversionLib.TagConversion.TagConversionScriptParser(MapArray(CurrentItem.MapIndex), pBar)
                            ' The file extension comes from the script, so the output path is the
                            ' folder, then the tag's name, then that extension.
                            gp = parser.GetTagName(Application.StartupPath & "\Scripts\" & MapArray(CurrentItem.MapIndex).indexItem(CurrentItem.TagID).tagClass & ".xml")
                            dh = Globals.DefaultTagsFolder & "\" & CurrentItem.Name & "." & gp
                            ' The tag name can contain subfolders, so the directory is created
                            ' before writing.
                            Directory.CreateDirectory(Path.GetDirectoryName(dh))
                            MapArray(CurrentItem.MapIndex).ExportTag(CurrentItem.TagID, dh, "", CurrentItem.Recursive, pBar, False)
                            ts.Add(dh)
                        End If
                        CurrentItem.Status = TagQueueItem.Result.Complete
                    Else : CurrentItem.Status = TagQueueItem.Result.Fail
                    End If
                    ' Writes the modified copy back; without this the status change would be lost
                    ' and the icon would not update.
                    TagQueueItems(i) = CurrentItem
                    ' Repaints only the current row, so its status icon changes as the loop goes
                    ' on.
                    ListBox1.Invalidate(New Region(Me.ListBox1.GetItemRectangle(ListBox1.SelectedIndex)))
                Next

                ' One exported path per line, in queue order; recursive items add all of their
                ' files.
                Dim sw As New StreamWriter(saveFileDialog1.FileName)
                For i As Integer = 0 To ts.Count - 1
                    sw.WriteLine(ts(i))
                Next
                sw.Close()

                ' When another window has focus, a popup is shown. Messages are pumped until this
                ' form becomes active or the popup is hidden, and then the popup is closed.
                If Form.ActiveForm IsNot Me Then
                    popup = New XPCommonControls.PopupForm()

                    popup.ShowAtBottom()
                    popup.ActivateForm = Me

                    Do
                        Application.DoEvents()
                        If Form.ActiveForm Is FindForm() Or popup.Visible = False Then Exit Do
                    Loop

                    popup.Close()

                End If
            End If
        End If
    End Sub

    Private Sub ListBox1DrawItem(ByVal Sender As Object, ByVal E As System.Windows.Forms.DrawItemEventArgs) Handles ListBox1.DrawItem

        ' A list with no items still raises DrawItem with index -1.
        If E.Index = -1 Then Exit Sub
        Dim image As Bitmap
        Dim asm As Reflection.Assembly
        Dim imagestream As Stream
        Dim sf As New StringFormat
        If Sender.Items.Count = 0 Then Exit Sub
        If E.State And DrawItemState.Selected Then
            'get hilite color
            Dim c As Color = SystemColors.Highlight
            ' Blends two thirds white with one third of the highlight colour. For highlight
            ' (0,120,215) this gives about (171,210,242), a pale tint that keeps the text
            ' readable.
            Dim factor As Single = 0.67
            Dim red As Integer = factor * 255 + c.R * (1 - factor)
            Dim green As Integer = factor * 255 + c.G * (1 - factor)
            Dim blue As Integer = factor * 255 + c.B * (1 - factor)

            'pen for the background
            Dim backcolor As Color = Color.FromArgb(red, green, blue)
            Dim backPen As New SolidBrush(backcolor)
            Dim r As Rectangle = E.Bounds
            'draw the border with highlight color
            r.Width -= 1 : r.Height -= 1
            E.Graphics.DrawRectangle(SystemPens.Highlight, r)

            'fill the interior with background color
            r.Location = New Point(r.Left + 1, r.Top + 1)
            ' Insets the fill by one pixel on each side so the border is not painted over.
            r.Width -= 1 : r.Height -= 1
            E.Graphics.FillRectangle(backPen, r)
            backPen.Dispose()
        Else
            E.Graphics.FillRectangle(SystemBrushes.Window, E.Bounds)
        End If
        asm = Reflection.Assembly.GetExecutingAssembly()
        Dim item As TagQueueItem = TagQueueItems(E.Index)
        ' The status icon comes from an embedded resource named after the assembly. If the
        ' resource is missing the stream is Nothing, and the icon is skipped rather than throwing.
        Select Case item.Status
            Case MainForm.TagQueueItem.Result.Normal
                imagestream = asm.GetManifestResourceStream(asm.GetName().Name.ToString() & ".ListBoxNormal.png")
            Case MainForm.TagQueueItem.Result.Fail
                imagestream = asm.GetManifestResourceStream(asm.GetName().Name.ToString() & ".ListBoxFail.png")
            Case MainForm.TagQueueItem.Result.Complete
                imagestream = asm.GetManifestResourceStream(asm.GetName().Name.ToString() & ".ListBoxSuccess.png")
        End Select
        If imagestream IsNot Nothing Then
            image = Bitmap.FromStream(imagestream)
            E.Graphics.DrawImage(image, E.Bounds.X + 3, E.Bounds.Y + 3, image.Width, image.Height)
            image.Dispose()
            imagestream.Close()
        End If

        item = TagQueueItems(E.Index)
        If (item.Recursive) Then
            imagestream = asm.GetManifestResourceStream(asm.GetName().Name.ToString() & ".recursive.png")
            If imagestream IsNot Nothing Then
                image = Bitmap.FromStream(imagestream)
                ' The recursive marker sits 16 pixels right of the status icon, and the caption
                ' starts at X+32, after both icons.
                E.Graphics.DrawImage(image, E.Bounds.X + 3 + 16, E.Bounds.Y + 3, image.Width, image.Height)
                image.Dispose()
                imagestream.Close()
            End If
        End If
        sf.FormatFlags = StringFormatFlags.NoWrap
        sf.Trimming = StringTrimming.None
        E.Graphics.DrawString(Sender.Items(E.Index), E.Font, SystemBrushes.ControlText, New PointF(E.Bounds.X + 32, E.Bounds.Y + 1), sf)

    End Sub

    Private Sub ListBox1_DragEnter(ByVal sender As Object, ByVal e As System.Windows.Forms.DragEventArgs) Handles ListBox1.DragEnter
        ' Drag data is recognised by the full type name of TagQueueItem, so only drags carrying
        ' that structure qualify.
        If e.Data.GetDataPresent("HaloTagConverter.DefaultNamespace.MainForm+TagQueueItem") = True Then
            Dim CurrentItem As TagQueueItem = CType(e.Data.GetData("HaloTagConverter.DefaultNamespace.MainForm+TagQueueItem"), TagQueueItem)
            ' Header entries leave Effect unset, so the drop is refused.
            If CurrentItem.Name = "%HEADER%" Then Exit Sub
            e.Effect = DragDropEffects.All
        End If

    End Sub

    Private Sub ListBox1_DragDrop(ByVal sender As Object, ByVal e As System.Windows.Forms.DragEventArgs) Handles ListBox1.DragDrop
        If e.Data.GetDataPresent("HaloTagConverter.DefaultNamespace.MainForm+TagQueueItem") = True Then
            Dim item As TagQueueItem = CType(e.Data.GetData("HaloTagConverter.DefaultNamespace.MainForm+TagQueueItem"), TagQueueItem)
            If item.Name <> "%HEADER%" Then
                ' The name and map index are taken from the currently open map, not from the
                ' dragged data, and recursion is reset to off.
                item.Name = MapArray(CurrentFileIndex).indexItem(item.TagID).filePath
                item.MapIndex = CurrentFileIndex
                item.Recursive = False
                If TagQueueItems Is Nothing Then
                    TagQueueItems = New ArrayList
                Else
                    ' A tag already queued from the same map is selected instead of being added
                    ' twice.
                    For Each EnumeratedItem As TagQueueItem In TagQueueItems
                        If EnumeratedItem.MapIndex = item.MapIndex AndAlso EnumeratedItem.TagID = item.TagID Then
                            ListBox1.SelectedIndex = TagQueueItems.IndexOf(EnumeratedItem)
                            Exit Sub
                        End If
                    Next
                End If
                TagQueueItems.Add(item)
                ' Added right after TagQueueItems.Add so both lists keep the same indices.
                ListBox1.Items.Add(MapArray(CurrentFileIndex).MapName() & " - " & item.Name)
                ListBox1.SelectedIndex = ListBox1.Items.Count - 1
                OwnerButton9.Enabled = True
                OwnerButton10.Enabled = True
            End If
        End If
    End Sub

    Private Sub MenuButtonItem16_Activate(ByVal sender As Object, ByVal e As System.EventArgs) Handles MenuButtonItem16.Activate

        MenuButtonItem16.Checked = True
        MenuButtonItem14.Checked = False
        MenuButtonItem13.Checked = False
        TaskPaneClientPanel1.SelectedIndex = 0

    End Sub

    Private Sub RecentFileItem_Activate(ByVal sender As Object, ByVal e As System.EventArgs)
        ' The item's position in its parent menu serves as the index into RecentFileFilenames, so
        ' the menu must list files in that array's order.
        Dim index As Integer = CType(sender, TD.SandBar.MenuButtonItem).Parent.Items.IndexOf(sender)
        If File.Exists(Globals.RecentFileFilenames(index)) = True Then
            Dim o1(0) As String
            o1(0) = Globals.RecentFileFilenames(index)
            OpenFiles(o1)
        Else
            ' A missing file is dropped from the recent list and the menu is rebuilt to match.
            MsgBox("The File '" & Globals.RecentFileFilenames(index) & "' no longer exists. The file may have been renamed, moved or deleted")
            Globals.RemoveRecentFile(index)
            RefreshRecentFile(False)
        End If
    End Sub

    Private Sub MenuButtonItem19_Activate(ByVal sender As Object, ByVal e As System.EventArgs) Handles ClearRecentFileList.Activate
        ' Blanks each entry in place; the array keeps its length.
        For i As Integer = 0 To Globals.RecentFileFilenames.Length - 1
            Globals.RecentFileFilenames(i) = ""
        Next
        RefreshRecentFile(False)
    End Sub
    Private Sub FileMenu_BeforePopup(ByVal sender As Object, ByVal e As TD.SandBar.MenuPopupEventArgs) Handles FileMenu.BeforePopup
        RefreshRecentFile(False)
    End Sub

    Private Sub LinkLabel1_LinkClicked(ByVal sender As Object, ByVal e As System.Windows.Forms.LinkLabelLinkClickedEventArgs) Handles LinkLabel1.LinkClicked
        OpenMap(sender, e)
    End Sub
    Private Sub LinkLabel2_LinkClicked(ByVal sender As Object, ByVal e As System.Windows.Forms.LinkLabelLinkClickedEventArgs) Handles LinkLabel2.LinkClicked
        OpenStringListEditor(sender, e)
    End Sub
    Private Sub LinkLabel3_LinkClicked(ByVal sender As Object, ByVal e As System.Windows.Forms.LinkLabelLinkClickedEventArgs) Handles LinkLabel3.LinkClicked
        ArchiveTags(sender, e)
    End Sub

    Private Sub OwnerButton13_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles OwnerButton13.Click
        OwnerButton13.Pressed = True
        Call RefreshRecentFile(True)
        ' The context menu opens at the button's right edge and top, while the button shows as
        ' pressed.
        If ContextMenuBarItem1.Enabled Then ContextMenuBarItem1.Show(OwnerButton13, New Point(OwnerButton13.Width - 1, 0))
        OwnerButton13.Pressed = False
    End Sub

End Class
End Namespace
