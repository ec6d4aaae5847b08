' Loads an XML script into a tree of Struct nodes that hold Data items, starts empty documents,
' and adds, removes and reorders items in that tree, while PaintStruct draws a struct's frame.
' ControlList is a flat list of the nodes next to the tree rooted at MainStruct; adding and
' removing update both. HighlightControl, ButtonDown and OpenPanel record the current selection
' and whether an editing panel is showing. Adding an item first commits and closes any open panel,
' then selects the new item and opens the panel for it. Each change sets NeedsRecalc and calls
' Invalidate so the layout is rebuilt and a repaint is requested.
Imports System.ComponentModel

Partial Public Class StructDraw
    Inherits System.Windows.Forms.UserControl

    ''' <summary>
    ''' Draws a struct's frame in r, either as plain lines or by cutting slices out of i. The image
    ''' slices are read from a 60 by 20 pixel area: three 20-pixel columns for the left edge, the
    ''' stretchable middle and the right edge.
    ''' </summary>
    Public Sub PaintStruct(ByVal g As Graphics, ByVal r As Rectangle, ByVal i As Image, ByVal dc As Color, Optional ByVal Collapsed As Boolean = False)
        ' With no image, a coloured header box and a black outline are drawn; Collapsed has no
        ' effect here.
        If i Is Nothing Then
            Using p As New Pen(dc)
                ' DrawRectangle covers height + 1 pixels, so a height of 20 gives a 21-pixel
                ' header strip over the first rows of the outline.
                g.DrawRectangle(p, r.X, r.Y, r.Width - 1, 20)
            End Using
            g.DrawRectangle(Pens.Black, r.X, r.Y, r.Width - 1, r.Height - 1)
        Else
            ' A collapsed struct is a single 20-pixel bar built from the top 20 rows of the image,
            ' so nothing below the header is drawn.
            If Collapsed = True Then
                ' Left Edge
                g.DrawImage(i, New Rectangle(r.X, r.Y, 20, 20), 0, 0, 20, 20, GraphicsUnit.Pixel)
                ' Fill
                g.DrawImage(i, New Rectangle(r.X + 20, r.Y, r.Width - 40, 20), 20, 0, 20, 20, GraphicsUnit.Pixel)
                ' Right Edge
                g.DrawImage(i, New Rectangle(r.Width + r.X - 20, r.Y, 20, 20), 40, 0, 20, 20, GraphicsUnit.Pixel)
            Else
                ' The outline starts 9 pixels down so that its top line is hidden behind the
                ' 10-pixel header slices drawn next. The background from source row 10 is then
                ' inset by 1 pixel on each side, which keeps the outline's side lines visible.
                g.DrawRectangle(Pens.Black, r.X, r.Y + 9, r.Width - 1, r.Height - 10)

                ' Left Edge
                g.DrawImage(i, New Rectangle(r.X, r.Y, 20, 10), 0, 0, 20, 10, GraphicsUnit.Pixel)
                ' Fill
                g.DrawImage(i, New Rectangle(r.X + 20, r.Y, r.Width - 40, 10), 20, 0, 20, 10, GraphicsUnit.Pixel)
                ' Right Edge
                g.DrawImage(i, New Rectangle(r.Width + r.X - 20, r.Y, 20, 10), 40, 0, 20, 10, GraphicsUnit.Pixel)

                ' UnBordered Main Background
                g.DrawImage(i, New Rectangle(r.X + 1, r.Y + 10, r.Width - 2, 10), 20, 10, 20, 10, GraphicsUnit.Pixel)
            End If
        End If
    End Sub

    ''' <summary>
    ''' Replaces the current document with the script in Filename and rebuilds ControlList,
    ''' AlternativeScriptList, MainStruct and the form fields from it in a single forward pass over
    ''' the XML.
    ''' </summary>
    Public Sub LoadScript(ByVal Filename As String)
        ' A missing file returns silently and leaves the current document open.
        If System.IO.File.Exists(Filename) = False Then
            Exit Sub
        End If

        ' ControlList being set is the sign that a document is loaded, and CloseFile needs it to
        ' be set.
        If ControlList Is Nothing = False Then
            CloseFile()
            ControlList = Nothing
        End If
        ControlList = New ArrayList
        AlternativeScriptList = New ArrayList

        Dim tmpoldparent As Integer
        Dim Parent As Integer
        Dim tmpparent As Integer
        Dim tmpcontrollist() As Data
        Dim oldparent As Integer
        Dim reader As New System.Xml.XmlTextReader(Filename)
        Dim oldparentlist() As Struct
        ' With no resolver, external DTDs and entities referenced by the script are not fetched.
        reader.XmlResolver = Nothing


        ' Both arrays start with one empty slot, and the upper bound always marks the next free
        ' slot. Each element writes into that slot and then grows the array by one.
        ReDim oldparentlist(0)
        ReDim tmpcontrollist(0)
        oldparent = 0
        tmpoldparent = 0
        Parent = 0

        Panel4.Enabled = True
        ComboBox6.SelectedIndex = 0

        ' An XmlException from Read leaves the control half loaded, because the previous script
        ' was already closed above.
        Try
            Do
                reader.Read()


                ' The match is on the lowercased element name. Only the tag and struct branches
                ' check IsStartElement, so they are the only ones that treat start and end tags
                ' differently.
                Select Case LCase(reader.Name)
                    Case "tooltype"
                        ' An unknown tool type name falls back to the first entry.
                        ComboBox6.SelectedIndex = ComboBox6.Items.IndexOf(reader.GetAttribute("Name"))
                        If ComboBox6.SelectedIndex = -1 Then
                            ComboBox6.SelectedIndex = 0
                        End If

                    Case "alternativescript"
                        Dim TempData As New Alternative_Data(reader.GetAttribute("Name"), _
                                                             reader.GetAttribute("Title"), _
                                                             reader.GetAttribute("Description"))
                        AlternativeScriptList.Add(TempData)
                        ComboBox5.Items.Add(TempData.Name)

                        ' Each alternative script that is read resets the selection to the first
                        ' entry in the list.
                        ComboBox5.SelectedIndex = 0

                    Case "tag"
                        If reader.IsStartElement Then
                            TextBox8.Text = reader.GetAttribute("Name")
                            TextBox7.Text = reader.GetAttribute("RevisionNumber")
                        End If

                    Case "struct"
                        If reader.IsStartElement Then
                            ' tmpoldparent keeps the slot of the enclosing struct, and oldparent
                            ' moves to the slot the new struct is about to fill. Data elements
                            ' that follow attach to that new slot.
                            tmpoldparent = oldparent
                            oldparent = oldparentlist.GetUpperBound(0)


                            ' The fourth and fifth arguments are the new struct's own slot and the
                            ' slot of its enclosing struct. Val turns an attribute that is missing
                            ' or not numeric into 0.
                            oldparentlist(oldparentlist.GetUpperBound(0)) = New Struct(reader.GetAttribute("Name"), _
                                                                                   Val(reader.GetAttribute("Offset")), _
                                                                                   Val(reader.GetAttribute("Size")), _
                                                                                   oldparent, _
                                                                                    tmpoldparent)
                            ReDim Preserve oldparentlist(oldparentlist.GetUpperBound(0) + 1)

                            ' tmpparent only tracks nesting depth; nothing in this method reads
                            ' it.
                            tmpparent += 1
                        Else
                            tmpparent -= 1

                            ' The end tag reads the closed struct's Tag and Tag2 back as the slot
                            ' to attach and the slot that later elements should go to.
                            tmpoldparent = oldparentlist(oldparent).Tag
                            oldparent = oldparentlist(oldparent).Tag2

                            ' A closed struct is attached to its parent only when its end tag is
                            ' read. Data the parent held before the nested struct is therefore
                            ' added ahead of it, and data after it is added behind it, which keeps
                            ' document order in Children.
                            If tmpoldparent > 0 Then
                                oldparentlist(oldparent).Add(oldparentlist(tmpoldparent))
                            End If
                        End If

                    Case "intswap"
                        ' Each data element takes the same steps: build the item from its
                        ' attributes as strings, append it to the struct in slot oldparent, and
                        ' grow the array. A data element outside any struct therefore finds no
                        ' struct in that slot.
                        tmpcontrollist(tmpcontrollist.GetUpperBound(0)) = New Data_IntSwap(reader.GetAttribute("Offset"))
                        oldparentlist(oldparent).Add(tmpcontrollist(tmpcontrollist.GetUpperBound(0)))
                        ReDim Preserve tmpcontrollist(tmpcontrollist.GetUpperBound(0) + 1)

                    Case "intswaprange"
                        tmpcontrollist(tmpcontrollist.GetUpperBound(0)) = New Data_IntSwapRange(reader.GetAttribute("Start"), reader.GetAttribute("End"))
                        oldparentlist(oldparent).Add(tmpcontrollist(tmpcontrollist.GetUpperBound(0)))
                        ReDim Preserve tmpcontrollist(tmpcontrollist.GetUpperBound(0) + 1)

                    Case "shortswap"
                        tmpcontrollist(tmpcontrollist.GetUpperBound(0)) = New Data_ShortSwap(reader.GetAttribute("Offset"))
                        oldparentlist(oldparent).Add(tmpcontrollist(tmpcontrollist.GetUpperBound(0)))
                        ReDim Preserve tmpcontrollist(tmpcontrollist.GetUpperBound(0) + 1)

                    Case "shortswaprange"
                        tmpcontrollist(tmpcontrollist.GetUpperBound(0)) = New Data_ShortSwapRange(reader.GetAttribute("Start"), reader.GetAttribute("End"))
                        oldparentlist(oldparent).Add(tmpcontrollist(tmpcontrollist.GetUpperBound(0)))
                        ReDim Preserve tmpcontrollist(tmpcontrollist.GetUpperBound(0) + 1)

                    Case "tagref"
                        tmpcontrollist(tmpcontrollist.GetUpperBound(0)) = New Data_TagRef(reader.GetAttribute("Offset"))
                        oldparentlist(oldparent).Add(tmpcontrollist(tmpcontrollist.GetUpperBound(0)))
                        ReDim Preserve tmpcontrollist(tmpcontrollist.GetUpperBound(0) + 1)

                    Case "clearrange"
                        tmpcontrollist(tmpcontrollist.GetUpperBound(0)) = New Data_ClearRange(reader.GetAttribute("Start"), reader.GetAttribute("End"))
                        oldparentlist(oldparent).Add(tmpcontrollist(tmpcontrollist.GetUpperBound(0)))
                        ReDim Preserve tmpcontrollist(tmpcontrollist.GetUpperBound(0) + 1)

                    Case "intclear"
                        tmpcontrollist(tmpcontrollist.GetUpperBound(0)) = New Data_IntClear(reader.GetAttribute("Offset"))
                        oldparentlist(oldparent).Add(tmpcontrollist(tmpcontrollist.GetUpperBound(0)))
                        ReDim Preserve tmpcontrollist(tmpcontrollist.GetUpperBound(0) + 1)

                    Case "shortclear"
                        tmpcontrollist(tmpcontrollist.GetUpperBound(0)) = New Data_ShortClear(reader.GetAttribute("Offset"))
                        oldparentlist(oldparent).Add(tmpcontrollist(tmpcontrollist.GetUpperBound(0)))
                        ReDim Preserve tmpcontrollist(tmpcontrollist.GetUpperBound(0) + 1)

                    Case "switchint"
                        tmpcontrollist(tmpcontrollist.GetUpperBound(0)) = New Data_SwitchInt(reader.GetAttribute("OffsetA"), reader.GetAttribute("OffsetB"))
                        oldparentlist(oldparent).Add(tmpcontrollist(tmpcontrollist.GetUpperBound(0)))
                        ReDim Preserve tmpcontrollist(tmpcontrollist.GetUpperBound(0) + 1)

                    Case "switchshort"
                        tmpcontrollist(tmpcontrollist.GetUpperBound(0)) = New Data_SwitchShort(reader.GetAttribute("OffsetA"), reader.GetAttribute("OffsetB"))
                        oldparentlist(oldparent).Add(tmpcontrollist(tmpcontrollist.GetUpperBound(0)))
                        ReDim Preserve tmpcontrollist(tmpcontrollist.GetUpperBound(0) + 1)

                    Case "math"
                        tmpcontrollist(tmpcontrollist.GetUpperBound(0)) = New Data_Math(reader.GetAttribute("Offset"), _
                                                                                        reader.GetAttribute("Type"), _
                                                                                        reader.GetAttribute("Value"), _
                                                                                        reader.GetAttribute("DataType"))
                        oldparentlist(oldparent).Add(tmpcontrollist(tmpcontrollist.GetUpperBound(0)))
                        ReDim Preserve tmpcontrollist(tmpcontrollist.GetUpperBound(0) + 1)

                    Case "rawdata"
                        ' AttrType is passed only when Type is "attribute", compared without
                        ' regard to case. Every other type gets Nothing.
                        If LCase(reader.GetAttribute("Type")) = "attribute" Then
                            tmpcontrollist(tmpcontrollist.GetUpperBound(0)) = New Data_RawData(reader.GetAttribute("Offset"), _
                                                                                               reader.GetAttribute("Type"), _
                                                                                               reader.GetAttribute("AttrType"))
                        Else
                            tmpcontrollist(tmpcontrollist.GetUpperBound(0)) = New Data_RawData(reader.GetAttribute("Offset"), _
                                                                                               reader.GetAttribute("Type"), _
                                                                                               Nothing)
                        End If
                        oldparentlist(oldparent).Add(tmpcontrollist(tmpcontrollist.GetUpperBound(0)))
                        ReDim Preserve tmpcontrollist(tmpcontrollist.GetUpperBound(0) + 1)

                    Case "replaceint"
                        tmpcontrollist(tmpcontrollist.GetUpperBound(0)) = New Data_ReplaceInt(reader.GetAttribute("Offset"), _
                                                                                              reader.GetAttribute("ReplaceValue"), _
                                                                                              reader.GetAttribute("NewValue"))
                        oldparentlist(oldparent).Add(tmpcontrollist(tmpcontrollist.GetUpperBound(0)))
                        ReDim Preserve tmpcontrollist(tmpcontrollist.GetUpperBound(0) + 1)

                    Case "replaceshort"
                        tmpcontrollist(tmpcontrollist.GetUpperBound(0)) = New Data_ReplaceShort(reader.GetAttribute("Offset"), _
                                                                                                reader.GetAttribute("ReplaceValue"), _
                                                                                                reader.GetAttribute("NewValue"))
                        oldparentlist(oldparent).Add(tmpcontrollist(tmpcontrollist.GetUpperBound(0)))
                        ReDim Preserve tmpcontrollist(tmpcontrollist.GetUpperBound(0) + 1)


                End Select
            Loop Until reader.EOF = True
        Finally
            ' The reader is closed even when Read throws, but the state reset earlier is not
            ' restored in that case.
            reader.Close()
        End Try


        ' Slot 0 holds the first struct in the file, and that struct becomes the root.
        MainStruct = oldparentlist(0)
        ' ControlList receives every struct first and then every data item, in the order they were
        ' read.
        ControlList.AddRange(oldparentlist)
        ControlList.AddRange(tmpcontrollist)

        NeedsRecalc = True
        Invalidate()

        FileOpen = True
        ' The parameter has the same name as the member, so Me. is needed to store the path in the
        ' member rather than in the argument.
        Me.Filename = Filename
    End Sub

    ''' <summary>
    ''' Deletes the selected item from both ControlList and its parent. Nothing is deleted when
    ''' there is no selection or when the selection is the root struct.
    ''' </summary>
    Public Sub RemoveSelected()
        If HighlightControl Is Nothing = True Then Exit Sub
        If HighlightControl Is MainStruct = True Then Exit Sub

        ControlList.Remove(HighlightControl)
        ' HighlightControl is used here before CloseOpenPanel clears it, so this order must stay.
        HighlightControl.OldParent.Remove(HighlightControl, True)

        NeedsRecalc = True
        ' The item is flagged as disposed rather than released, so any code still holding a
        ' reference to it can test the flag.
        HighlightControl.Disposed = True

        HighlightAddCommand = False
        CloseOpenPanel()
    End Sub

    ''' <summary>
    ''' Hides the editing panel and drops the selection, including the button that AcceptChanges
    ''' clicks. It must therefore run after AcceptChanges, never before it.
    ''' </summary>
    Private Sub CloseOpenPanel()
        OpenPanelControl.Visible = False
        ButtonDown = False
        HighlightControl = Nothing
        OpenPanel = False
        AcceptButton = Nothing
        NeedsRecalc = True
        Invalidate()
    End Sub

    ''' <summary>
    ''' Closes the alternative script panel. Unlike CloseOpenPanel, it keeps the current selection
    ''' and AcceptButton as they were.
    ''' </summary>
    Private Sub CloseAlternativePanel()
        ButtonItem4.Checked = False
        OpenPanelControl.Visible = False
        OpenPanel = False

        NeedsRecalc = True
        Invalidate()
    End Sub

    ''' <summary>
    ''' Resets the control to the state with no document. ControlList must be set before this is
    ''' called, which is why LoadScript and NewFile call it only when a document exists.
    ''' </summary>
    Public Sub CloseFile()
        Filename = ""
        FileOpen = False

        MainStruct = Nothing

        ControlList.Clear()
        ControlList = Nothing
        ' The combo box is emptied, but AlternativeScriptList stays as it is until LoadScript or
        ' NewFile replaces it.
        ComboBox5.Items.Clear()

        ButtonDown = False
        UnselectableBounds = New Rectangle

        ' Each kind of open panel is closed by its own routine, so the panel-specific state is
        ' reset as well.
        If OpenPanel = True Then
            If OpenPanelControl Is AlternativeScriptPanel Then
                CloseAlternativePanel()
            Else
                CloseOpenPanel()
            End If

        End If

        TextBox8.Clear()
        TextBox7.Clear()

        Panel4.Enabled = False

        HScrollBar1.Value = 0
        HScrollBar1.Visible = False
        VScrollBar1.Value = 0
        Panel1.Visible = False

        NeedsRecalc = True
        Invalidate()
    End Sub

    ''' <summary>
    ''' Starts an empty document whose root is a struct named Main at offset 0 and size 0, then
    ''' shows scrolling controls to match its bounds.
    ''' </summary>
    Public Sub NewFile()
        If MainStruct Is Nothing = False Then
            CloseFile()
        End If

        ControlList = New ArrayList
        AlternativeScriptList = New ArrayList

        ' The trailing arguments are 0 because the root has no enclosing struct, which matches the
        ' first slot in LoadScript.
        MainStruct = New Struct("Main", 0, 0, 0, 0)
        NeedsRecalc = True
        ControlList.Add(MainStruct)

        ' The horizontal scrollbar is shown only when the root's bounds are at least as wide as
        ' the control. Panel1 follows the same test against height.
        If Me.Width > MainStruct.Bounds.Width Then
            HScrollBar1.Visible = False
        Else
            HScrollBar1.Visible = True
        End If

        If Me.Height > MainStruct.Bounds.Height Then
            Panel1.Visible = False
        Else
            Panel1.Visible = True
        End If

        VScrollBar1.Maximum = MainStruct.Bounds.Height
        HScrollBar1.Maximum = MainStruct.Bounds.Width

        Panel4.Enabled = True

        TextBox8.Focus()
        Invalidate()
    End Sub

    ''' <summary>
    ''' Builds a default item of the chosen command type, places it in TempStruct, selects it and
    ''' opens its editing panel. Both AddToCurrentStruct overloads end up here.
    ''' </summary>
    Public Sub AddToCurrentStructShared(ByVal command As XPCommonControls.CommandSelection.EnumCommandString, ByVal TempStruct As Struct, ByVal Insert As Boolean, ByVal Index As Integer)
        ' Button is clicked!
        ' Add it to the current Struct... and then close the panel
        Dim tmpcontrol As Data
        ' CloseOpenPanel clears HighlightControl, so the selection is saved here and put back
        ' afterwards. The insert-after-selection logic below depends on it.
        Dim OldHighlightControl As Data = HighlightControl

        ' Edits pending in an open panel are committed before the panel closes, so they are not
        ' lost when the new item takes over the panel.
        If OpenPanel = True Then
            AcceptChanges()
            CloseOpenPanel()
        End If


        HighlightControl = OldHighlightControl

        ' A collapsed target is expanded so that the new child is laid out and visible.
        If TempStruct.Collapsed = True Then
            TempStruct.Collapsed = False
        End If

        ' Every new item starts with zero offsets and values. Math defaults to Multiply on Float
        ' and RawData defaults to Generic. A command with no case here leaves tmpcontrol as
        ' Nothing.
        Select Case command
            Case CommandSelection.EnumCommandString.IntSwap
                tmpcontrol = New Data_IntSwap(0)
                TempStruct.Add(tmpcontrol)
                ControlList.Add(tmpcontrol)

            Case CommandSelection.EnumCommandString.IntSwapRange
                tmpcontrol = New Data_IntSwapRange(0, 0)
                TempStruct.Add(tmpcontrol)
                ControlList.Add(tmpcontrol)

            Case CommandSelection.EnumCommandString.ShortSwap
                tmpcontrol = New Data_ShortSwap(0)
                TempStruct.Add(tmpcontrol)
                ControlList.Add(tmpcontrol)

            Case CommandSelection.EnumCommandString.ShortSwapRange
                tmpcontrol = New Data_ShortSwapRange(0, 0)
                TempStruct.Add(tmpcontrol)
                ControlList.Add(tmpcontrol)

            Case CommandSelection.EnumCommandString.TagRef
                tmpcontrol = New Data_TagRef(0)
                TempStruct.Add(tmpcontrol)
                ControlList.Add(tmpcontrol)

            Case CommandSelection.EnumCommandString.Struct
                tmpcontrol = New Struct("New Structure", 0, 0, 0, 0)
                TempStruct.Add(tmpcontrol)
                ControlList.Add(tmpcontrol)

            Case CommandSelection.EnumCommandString.ClearRange
                tmpcontrol = New Data_ClearRange(0, 0)
                TempStruct.Add(tmpcontrol)
                ControlList.Add(tmpcontrol)

            Case CommandSelection.EnumCommandString.IntClear
                tmpcontrol = New Data_IntClear(0)
                TempStruct.Add(tmpcontrol)
                ControlList.Add(tmpcontrol)

            Case CommandSelection.EnumCommandString.ShortClear
                tmpcontrol = New Data_ShortClear(0)
                TempStruct.Add(tmpcontrol)
                ControlList.Add(tmpcontrol)

            Case CommandSelection.EnumCommandString.SwitchInt
                tmpcontrol = New Data_SwitchInt(0, 0)
                TempStruct.Add(tmpcontrol)
                ControlList.Add(tmpcontrol)

            Case CommandSelection.EnumCommandString.SwitchShort
                tmpcontrol = New Data_SwitchShort(0, 0)
                TempStruct.Add(tmpcontrol)
                ControlList.Add(tmpcontrol)

            Case CommandSelection.EnumCommandString.Math
                tmpcontrol = New Data_Math(0, "Multiply", 0, "Float")
                TempStruct.Add(tmpcontrol)
                ControlList.Add(tmpcontrol)

            Case CommandSelection.EnumCommandString.RawData
                tmpcontrol = New Data_RawData(0, "Generic", Nothing)
                TempStruct.Add(tmpcontrol)
                ControlList.Add(tmpcontrol)

            Case CommandSelection.EnumCommandString.ReplaceInt
                tmpcontrol = New Data_ReplaceInt(0, 0, 0)
                TempStruct.Add(tmpcontrol)
                ControlList.Add(tmpcontrol)

            Case CommandSelection.EnumCommandString.ReplaceShort
                tmpcontrol = New Data_ReplaceShort(0, 0, 0)
                TempStruct.Add(tmpcontrol)
                ControlList.Add(tmpcontrol)

        End Select

        ' The item was appended above and is moved here. For a non-negative Index it goes to that
        ' slot. Otherwise it goes just after the selected sibling: with the selection at index 2
        ' of 5 remaining children, it is inserted at 3; with the selection at 4, 4 + 1 equals the
        ' count of 5, so it is appended.
        If Insert = True Then
            ' Add it to the right location
            TempStruct.Children.Remove(tmpcontrol)

            If Index > -1 Then
                TempStruct.Insert(Index, tmpcontrol)
            ElseIf HighlightControl.OldParentChildIndex + 1 = TempStruct.Children.Count Then
                TempStruct.Add(tmpcontrol)
            Else
                TempStruct.Insert(HighlightControl.OldParentChildIndex + 1, tmpcontrol)
            End If
        End If

        HighlightControl = tmpcontrol
        HighlightAddCommand = False
        ButtonDown = True
        NeedsRecalc = True
        Invalidate()

        ' Clicks on the new item's header strip are excluded: the top 20 pixels, minus the 20
        ' pixels at the right end.
        UnselectableBounds = New Rectangle(HighlightControl.Bounds.X, HighlightControl.Bounds.Y, HighlightControl.Bounds.Width - 20, 20)

        ' Call the button program
        ButtonClicked()
        ' OpenPanel is set only after ButtonClicked returns.
        OpenPanel = True
    End Sub

    ''' <summary>
    ''' Asks the user for a command type in a dialog, then adds an item of that type. If Insert is
    ''' set and Index is -1, the item goes after the selected item in its parent. In every other
    ''' case the selected item must be a Struct and becomes the target.
    ''' </summary>
    Public Sub AddToCurrentStruct(Optional ByVal Insert As Boolean = False, Optional ByVal Index As Integer = -1) ' Button is clicked!
        Dim CurrentStruct As Struct

        If Insert = True And Index = -1 Then
            CurrentStruct = HighlightControl.OldParent
        Else
            ' CType throws an InvalidCastException when the selection is not a Struct.
            CurrentStruct = CType(HighlightControl, Struct)
        End If

        CommandSelectionDialog = New CommandSelection

        ' Cancelling the dialog also drops the selection and the pressed state.
        If CommandSelectionDialog.ShowDialog() <> DialogResult.Cancel Then
            AddToCurrentStructShared(CommandSelectionDialog.CommandString, CurrentStruct, Insert, Index)
        Else
            HighlightControl = Nothing
            ButtonDown = False
        End If
    End Sub

    ''' <summary>
    ''' Adds an item of a known type without showing a dialog. Nothing happens when there is no
    ''' selection.
    ''' </summary>
    Public Sub AddToCurrentStruct(ByVal Type As CommandSelection.EnumCommandString, Optional ByVal Insert As Boolean = True)
        If HighlightControl Is Nothing Then
            Exit Sub
        End If

        Dim index As Integer = -1
        Dim CurStruct As Struct
        ' A selected struct receives the item at index 0, or receives it appended when it is
        ' empty. Any other selection sends the item to its parent, placed right after it when
        ' Insert is set and at the end when it is not.
        If HighlightControl.BaseClassName = "Struct" Then
            CurStruct = CType(HighlightControl, Struct)
            If CurStruct.Children.Count > 0 Then
                index = 0
            Else
                Insert = False
            End If
        Else
            CurStruct = HighlightControl.OldParent
        End If

        AddToCurrentStructShared(Type, CurStruct, Insert, index)
    End Sub

    ''' <summary>
    ''' Moves the selected item one place earlier among its siblings. It works only while an item is
    ''' selected with its button down and the item is not already first.
    ''' </summary>
    Public Sub MoveItemUp()
        If (Not HighlightControl Is Nothing) And ButtonDown Then
            If HighlightControl.OldParentChildIndex > 0 Then
                HighlightControl.OldParent.Remove(HighlightControl, False)
                ' The new slot is worked out from OldParentChildIndex as read after Remove. For
                ' example, an item at index 3 is put back at index 2.
                HighlightControl.OldParent.Insert(HighlightControl.OldParentChildIndex - 1, HighlightControl)

                NeedsRecalc = True

                ' ButtonItem2 stays enabled only while a further move up is possible, and
                ' ButtonItem3 only while a move down is possible.
                If HighlightControl.OldParentChildIndex = 0 Then
                    ButtonItem2.Enabled = False
                Else
                    ButtonItem2.Enabled = True
                End If

                If CInt(HighlightControl.OldParentChildIndex) = HighlightControl.OldParent.Children.Count - 1 Then
                    ButtonItem3.Enabled = False
                Else
                    ButtonItem3.Enabled = True
                End If

                Invalidate()
            End If
        End If
    End Sub

    ''' <summary>
    ''' Moves the selected item one place later among its siblings, and does nothing when it is
    ''' already last. It uses the same guards and button updates as MoveItemUp.
    ''' </summary>
    Public Sub MoveItemDown()
        If (Not HighlightControl Is Nothing) And ButtonDown Then
            ' The upper limit is the parent's last index. An item at index 3 of 5 children moves
            ' to 4, and an item at 4 stays where it is.
            If HighlightControl.OldParentChildIndex < HighlightControl.OldParent.Children.Count - 1 Then
                HighlightControl.OldParent.Remove(HighlightControl, False)
                HighlightControl.OldParent.Insert(HighlightControl.OldParentChildIndex + 1, HighlightControl)

                NeedsRecalc = True

                If HighlightControl.OldParentChildIndex = 0 Then
                    ButtonItem2.Enabled = False
                Else
                    ButtonItem2.Enabled = True
                End If

                If CInt(HighlightControl.OldParentChildIndex) = HighlightControl.OldParent.Children.Count - 1 Then
                    ButtonItem3.Enabled = False
                Else
                    ButtonItem3.Enabled = True
                End If

                Invalidate()
            End If
        End If
    End Sub

    ''' <summary>
    ''' Commits the open panel. An editing panel is committed by clicking its accept button, which
    ''' must still be set at this point; the alternative script panel is committed by unchecking
    ''' ButtonItem4.
    ''' </summary>
    Public Sub AcceptChanges()
        If OpenPanelControl Is AlternativeScriptPanel = False Then
            AcceptButton.PerformClick()
        Else
            ButtonItem4.Checked = False
        End If
    End Sub

End Class
