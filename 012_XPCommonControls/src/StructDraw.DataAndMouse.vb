' Defines the nodes of an editable tree of structures and per-offset commands (swaps, clears,
' ranges, switches, replaces, math, tag references), plus the mouse, menu and editor-panel
' handlers that let a user highlight, open, edit, collapse, add and remove those nodes. Panel3
' forwards its mouse events to the control's own overrides. These shift the point by Panel3's
' position plus 2 and hit-test the Bounds of the entries in ControlList. OnMouseMove picks
' HighlightControl, and OnMouseDown sets ButtonDown, which freezes that choice. OnMouseUp then
' opens an editor through ButtonClicked, or the context menu for a Struct's add strip, only when
' press and release resolve to the same entry. Editor buttons copy text box and combo values back
' into HighlightControl's fields, and scrolling, resizing and collapse changes set NeedsRecalc and
' invalidate.
Partial Public Class StructDraw
    Inherits System.Windows.Forms.UserControl

    ''' <summary>
    ''' Base node for everything drawn in the tree; subclasses pass their offset string through
    ''' CInt, so an offset CInt cannot parse throws during construction.
    ''' </summary>
    Public Class Data
        ''' <summary>
        ''' Set by Struct.Add; OnMouseMove reads OldParent.Disposed for every visible entry other
        ''' than MainStruct, so each such entry needs a parent.
        ''' </summary>
        Public OldParent As Struct
        ''' <summary>
        ''' Position in the parent's Children when it was added; nothing in this file updates it
        ''' when siblings change.
        ''' </summary>
        Public OldParentChildIndex As Integer
        ''' <summary>
        ''' Hit-test area, in the same coordinates as the shifted mouse point P used by the mouse
        ''' handlers.
        ''' </summary>
        Public Bounds As Rectangle

        Public Tag As Integer
        Public Tag2 As Integer
        ''' <summary>
        ''' ClassName names the concrete kind; the mouse code compares it with "Struct" to decide
        ''' whether the add-command strip applies.
        ''' </summary>
        Public Name, ClassName, Offset As String
        ''' <summary>
        ''' Set by OnMouseMove when the entry's parent is Disposed, at the same moment the entry is
        ''' dropped from ControlList.
        ''' </summary>
        Public Disposed As Boolean
        ''' <summary>
        ''' Starts False, and hit tests skip invisible entries, so a node cannot be highlighted
        ''' until something sets Visible.
        ''' </summary>
        Public Visible As Boolean = False
        ''' <summary>
        ''' The Integer is stored through implicit conversion to its decimal text, so an offset
        ''' given as "007" ends up as "7".
        ''' </summary>
        Public Sub New(ByVal Offset As Integer)
            Me.Offset = Offset
            ClassName = "Data"
        End Sub
        ''' <summary>
        ''' Puts the node at (8, 8) as a 600 by 20 row; Struct's own constructor uses height 28
        ''' instead.
        ''' </summary>
        Public Overridable Sub ResetBounds()
            Bounds.X = 8
            Bounds.Y = 8
            Bounds.Width = 600
            Bounds.Height = 20
        End Sub
        ''' <summary>
        ''' Groups kinds into families ("SwapRange", "Switch", "Replace", "Math", "Struct");
        ''' subclass constructors overwrite it after the base constructor has run.
        ''' </summary>
        Public BaseClassName As String = "Data"
    End Class
    Public Class Data_TagRef
        Inherits Data
        Public Sub New(ByVal Offset As String)
            MyBase.New(CInt(Offset))
            Me.Name = "TagRef"
            ClassName = "TagRef"
        End Sub
    End Class
    Public Class Data_IntSwap
        Inherits Data
        Public Sub New(ByVal Offset As String)
            MyBase.New(CInt(Offset))
            Me.Name = "IntSwap"
            ClassName = "IntSwap"
        End Sub
    End Class
    Public Class Data_ShortSwap
        Inherits Data
        Public Sub New(ByVal Offset As String)
            MyBase.New(CInt(Offset))
            Me.Name = "ShortSwap"
            ClassName = "ShortSwap"
        End Sub
    End Class
    Public Class Data_IntClear
        Inherits Data
        Public Sub New(ByVal Offset As String)
            MyBase.New(CInt(Offset))
            Me.Name = "IntClear"
            ClassName = "IntClear"
        End Sub
    End Class
    Public Class Data_ShortClear
        Inherits Data
        Public Sub New(ByVal Offset As String)
            MyBase.New(CInt(Offset))
            Me.Name = "ShortClear"
            ClassName = "ShortClear"
        End Sub
    End Class
    ''' <summary>
    ''' Common base for start/end offset commands; only the start offset goes through CInt, and
    ''' EndOffset is kept as given.
    ''' </summary>
    Public MustInherit Class Data_SwapRange
        Inherits Data
        Public EndOffset As String
        Public Sub New(ByVal StartOffset As String, ByVal EndOffset As String)
            MyBase.New(CInt(StartOffset))
            BaseClassName = "SwapRange"
            Me.EndOffset = EndOffset
        End Sub
    End Class
    Public Class Data_IntSwapRange
        Inherits Data_SwapRange
        Public Sub New(ByVal StartOffset As String, ByVal EndOffset As String)
            MyBase.New(StartOffset, EndOffset)
            Me.Name = "IntSwapRange"
            ClassName = "IntSwapRange"
        End Sub
    End Class
    Public Class Data_ShortSwapRange
        Inherits Data_SwapRange
        Public Sub New(ByVal StartOffset As String, ByVal EndOffset As String)
            MyBase.New(StartOffset, EndOffset)
            Me.Name = "ShortSwapRange"
            ClassName = "ShortSwapRange"
        End Sub
    End Class
    Public Class Data_ClearRange
        Inherits Data_SwapRange
        Public Sub New(ByVal StartOffset As String, ByVal EndOffset As String)
            MyBase.New(StartOffset, EndOffset)
            Me.Name = "ClearRange"
            ClassName = "ClearRange"
        End Sub
    End Class
    ''' <summary>
    ''' Runs the SwapRange constructor first, which sets BaseClassName to "SwapRange", then
    ''' overwrites it with "Switch", so this order must be kept.
    ''' </summary>
    Public Class Data_SwitchInt
        Inherits Data_SwapRange
        Public Sub New(ByVal StartOffset As String, ByVal EndOffset As String)
            MyBase.New(StartOffset, EndOffset)
            Me.Name = "SwitchInt"
            ClassName = "SwitchInt"
            BaseClassName = "Switch"
        End Sub
    End Class
    Public Class Data_SwitchShort
        Inherits Data_SwapRange
        Public Sub New(ByVal StartOffset As String, ByVal EndOffset As String)
            MyBase.New(StartOffset, EndOffset)
            Me.Name = "SwitchShort"
            ClassName = "SwitchShort"
            BaseClassName = "Switch"
        End Sub
    End Class
    ''' <summary>
    ''' Operation type, operand and data type are stored as raw strings with no checking here.
    ''' </summary>
    Public Class Data_Math
        Inherits Data
        Public DataType As String
        Public Value As String
        Public Type As String
        Public Sub New(ByVal Offset As String, ByVal Type As String, ByVal Value As String, ByVal DataType As String)
            MyBase.New(CInt(Offset))
            Me.Name = "Math"
            ClassName = "Math"
            Me.DataType = DataType
            Me.Type = Type
            Me.Value = Value
            BaseClassName = "Math"
        End Sub
    End Class
    ''' <summary>
    ''' Base for replace commands; BaseClassName "Replace" marks the family, and Button19 edits any
    ''' member of it.
    ''' </summary>
    Public MustInherit Class Data_Replace
        Inherits Data
        Public Value As String
        Public NewValue As String
        Public Sub New(ByVal Offset As String, ByVal Value As String, ByVal NewValue As String)
            MyBase.New(CInt(Offset))
            BaseClassName = "Replace"
            Me.Value = Value
            Me.NewValue = NewValue
        End Sub
    End Class
    Public Class Data_ReplaceInt
        Inherits Data_Replace
        Public Sub New(ByVal Offset As String, ByVal Value As String, ByVal NewValue As String)
            MyBase.New(Offset, Value, NewValue)
            Me.Name = "ReplaceInt"
            ClassName = "ReplaceInt"
        End Sub
    End Class
    Public Class Data_ReplaceShort
        Inherits Data_Replace
        Public Sub New(ByVal Offset As String, ByVal Value As String, ByVal NewValue As String)
            MyBase.New(Offset, Value, NewValue)
            Me.Name = "ReplaceShort"
            ClassName = "ReplaceShort"
        End Sub
    End Class
    Partial Public Class Struct
        Inherits Data
        ''' <summary>
        ''' Right-edge square of the header row; with Bounds X=8, Width=600 it starts at X=587 and
        ''' is 20 wide, ending one pixel inside Bounds' right edge of 608.
        ''' </summary>
        Public Function AddCommandButtonBounds() As Rectangle
            AddCommandButtonBounds.X = Bounds.X + Bounds.Width - 21
            AddCommandButtonBounds.Y = Bounds.Y + 0
            AddCommandButtonBounds.Width = 20
            AddCommandButtonBounds.Height = 19
        End Function
        ''' <summary>
        ''' Icon square inside the add button; for X=8, Y=8, Width=600 it lands at (590, 10),
        ''' leaving 2 to 3 pixels of margin within the 20 by 19 button.
        ''' </summary>
        Public Function AddCommandButtonImageBounds() As Rectangle
            AddCommandButtonImageBounds.X = Bounds.X + Bounds.Width - 18
            AddCommandButtonImageBounds.Y = Bounds.Y + 2
            AddCommandButtonImageBounds.Width = 16
            AddCommandButtonImageBounds.Height = 16
        End Function
        Public Size As String
        ''' <summary>
        ''' Children keep insertion order; Add appends and records each child's index.
        ''' </summary>
        Public Children As New ArrayList
        Private relTop As Integer = 8

        ''' <summary>
        ''' A header row is 28 high, unlike the 20 set by ResetBounds, but OnMouseMove only treats
        ''' the top 20 pixels as hittable.
        ''' </summary>
        Public Sub New(ByVal Name As String, ByVal Offset As String, ByVal Size As String, Optional ByVal Tag As Integer = 0, Optional ByVal Tag2 As Integer = 0)
            MyBase.New(CInt(Offset))
            Me.Name = Name
            Me.Size = Size
            Bounds.Height = 28
            Bounds.Width = 600
            Bounds.X = 8
            Bounds.Y = 8
            Me.Tag = Tag
            Me.Tag2 = Tag2
            ClassName = "Struct"
            BaseClassName = "Struct"
        End Sub
        ''' <summary>
        ''' Appends and links the child back to this Struct; the third child added gets
        ''' OldParentChildIndex 2. It does not detach the child from any earlier parent.
        ''' </summary>
        Public Sub Add(ByRef Data As Data)
            Children.Add(Data)
            Data.OldParent = Me
            Data.OldParentChildIndex = Children.Count - 1
        End Sub
        ''' <summary>
        ''' Toggled by MenuItem2 and MenuItem3; the context menu's check marks mirror it.
        ''' </summary>
        Public Collapsed As Boolean
    End Class

    ''' <summary>
    ''' Size changes invalidate the computed layout, so NeedsRecalc is raised before repainting.
    ''' </summary>
    Protected Overloads Overrides Sub OnResize(ByVal e As System.EventArgs)
        MyBase.OnResize(e)
        NeedsRecalc = True
        Me.Invalidate()
    End Sub
    ''' <summary>
    ''' Coordinates are shifted by Panel3's Left/Top plus 2; e.g. e=(10,5) with Panel3 at (4,30)
    ''' gives P=(16,37).
    ''' </summary>
    Protected Overloads Overrides Sub OnMouseMove(ByVal e As System.Windows.Forms.MouseEventArgs)
        Dim P As Point = New Point(e.X + 2 + Panel3.Left, e.Y + 2 + Panel3.Top)
        ' While the button is held the highlight is frozen, so OnMouseUp can compare the release
        ' against the entry that was pressed.
        If ButtonDown = True Then Exit Sub
        If ControlList Is Nothing Then Exit Sub
        If ControlList.Count = 0 Then Exit Sub
        Dim OldControl As Data = HighlightControl

        HighlightControl = Nothing
        ' Removing from ControlList inside For Each would invalidate the enumerator, so after each
        ' removal the GoTo jumps past Exit While and the scan restarts from the first entry. The
        ' loop ends only after a full pass removes nothing, which lets removals cascade through
        ' deeper levels in one call.
        While 1 = 1
            For Each C As Data In ControlList
                If Not C Is Nothing Then
                    If C.Visible = True Then
                        ' MainStruct is exempt from the parent check.
                        If Not C Is MainStruct Then
                            If C.OldParent.Disposed = True Then
                                ControlList.Remove(C)
                                C.Disposed = True
                                GoTo RestartFor
                            End If
                            ' There is no Exit For, so when bounds overlap, the last matching
                            ' entry in ControlList order becomes the highlight.
                            If C.Bounds.Contains(P) Then HighlightControl = C
                        Else
                            If C.Bounds.Contains(P) Then HighlightControl = C
                        End If
                    End If
                End If
            Next
            Exit While
RestartFor:
        End While
        If HighlightControl Is Nothing = False Then
            ' The add strip is more than Width-20 pixels from the left edge; for X=8, Width=600
            ' that means P.X of 589 or more, and only for ClassName "Struct".
            If (P.X - HighlightControl.Bounds.X > HighlightControl.Bounds.Width - 20) And HighlightControl.ClassName = "Struct" Then
                HighlightAddCommand = True
            Else
                HighlightAddCommand = False
            End If
            ' Only the top 20 pixels of an entry count as its row; with Y=8, P.Y=29 gives 21 and
            ' clears the highlight.
            If P.Y - HighlightControl.Bounds.Y > 20 Then
                HighlightControl = Nothing
                Me.Invalidate()
                Exit Sub
            End If
        End If

        Me.Invalidate()
    End Sub
    ''' <summary>
    ''' Leaving with the button down keeps the highlight so the pending press is not lost; a repaint
    ''' is needed only if something was lit.
    ''' </summary>
    Protected Overloads Overrides Sub OnMouseLeave(ByVal e As System.EventArgs)
        If ButtonDown = True Then Exit Sub
        If HighlightControl Is Nothing = False Then Me.Invalidate()
        HighlightControl = Nothing
    End Sub
    ''' <summary>
    ''' With an editor open, its edits are committed first. A click inside UnselectableBounds, the
    ''' row that opened the editor, returns before ButtonDown is set, so the editor stays open.
    ''' </summary>
    Protected Overloads Overrides Sub OnMouseDown(ByVal e As System.Windows.Forms.MouseEventArgs)
        If OpenPanel = True Then
            AcceptChanges()
            Dim P As New Point(e.X + 2 + Panel3.Left, e.Y + 2 + Panel3.Top)
            If UnselectableBounds.Contains(P) Then Exit Sub
            CloseOpenPanel()
            ' Panel5 is visible only between press and release; OnMouseUp hides it first thing.
            Panel5.Visible = True
            ' Recomputes the highlight for the click point after the editor closes; OnMouseMove
            ' exits at once if ButtonDown is already True.
            OnMouseMove(e)
        End If
        ButtonDown = True
        Invalidate()
    End Sub
    Protected Overloads Overrides Sub OnMouseUp(ByVal e As System.Windows.Forms.MouseEventArgs)
        If Panel5.Visible = True Then Panel5.Visible = False
        Dim P As New Point(e.X + 2 + Panel3.Left, e.Y + 2 + Panel3.Top)
        Dim C As Data
        ' The entry chosen before the press; the rescan below may replace HighlightControl, and
        ' the two are compared afterwards.
        Dim OldHighlightControl As Data = HighlightControl
        If HighlightControl Is Nothing Then ButtonDown = False : Exit Sub
        If ControlList Is Nothing Then ButtonDown = False : Exit Sub
        If ControlList.Count = 0 Then ButtonDown = False : Exit Sub
        ' If the highlighted item's Name is "Struct", this clears ButtonDown and returns.
        If HighlightControl.Name = "Struct" Then ButtonDown = False : Exit Sub
        ' Unlike OnMouseMove, this scan has no 20-pixel row limit and no Disposed check. If no
        ' visible entry contains P, HighlightControl keeps the pressed entry, so the comparison
        ' below still matches.
        For Each C In ControlList
            If Not C Is Nothing Then
                If C.Bounds.Contains(P) = True Then
                    If C.Visible = True Then
                        HighlightControl = C
                    End If

                End If
            End If
        Next

        ' A click counts only when press and release resolve to the same entry; otherwise the
        ' highlight is dropped.
        If HighlightControl Is OldHighlightControl Then
            If HighlightAddCommand = False Then
                ' The clicked row minus the 20-pixel add strip; for X=8, Y=40, Width=600 it is (8,
                ' 40, 580, 20). OnMouseDown keeps the editor open for clicks inside it.
                UnselectableBounds = New Rectangle(HighlightControl.Bounds.X, HighlightControl.Bounds.Y, HighlightControl.Bounds.Width - 20, 20)
                ButtonClicked()
                ' ButtonDown stays True while the editor is open, so hovering does not move the
                ' highlight away from the entry being edited.
                OpenPanel = True

            Else
                ' Checks both X and Y against a 20 by 20 square at the right edge.
                ' HighlightAddCommand is set only when ClassName is "Struct", which the DirectCast
                ' relies on.
                With New Rectangle(HighlightControl.Bounds.X + HighlightControl.Bounds.Width - 20, HighlightControl.Bounds.Y, 20, 20)
                    If .Contains(P) Then
                        Dim t As Struct
                        t = DirectCast(HighlightControl, Struct)
                        ' MenuItem2 stands for expanded and MenuItem3 for collapsed, so exactly
                        ' one is checked.
                        MenuItem2.Checked = Not t.Collapsed
                        MenuItem3.Checked = Not MenuItem2.Checked
                        ' ButtonDown and the highlight are left set so the menu handlers can act
                        ' on HighlightControl; they clear both themselves.
                        ContextMenu1.Show(Me, Me.PointToClient(Control.MousePosition))
                    Else
                        ButtonDown = False
                    End If
                End With
            End If

        Else
            HighlightControl = Nothing
            ButtonDown = False
        End If
        Me.Invalidate()
    End Sub
    ''' <summary>
    ''' Losing focus commits and closes any open editor and clears all click state, the same reset
    ''' the menu handlers perform.
    ''' </summary>
    Protected Overloads Overrides Sub OnLeave(ByVal e As System.EventArgs)
        If OpenPanel = True Then
            AcceptChanges()
            CloseOpenPanel()
            ButtonDown = False
            HighlightAddCommand = False
            HighlightControl = Nothing
            Me.Invalidate()
        End If
    End Sub
    ''' <summary>
    ''' Loads the chosen alternative into the text boxes. InternalEdit stops the TextChanged
    ''' handlers from writing those same values back, and from renaming the combo item, during the
    ''' load.
    ''' </summary>
    Private Sub ComboBox5_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles ComboBox5.SelectedIndexChanged
        If AlternativeScriptList Is Nothing Then Exit Sub
        If ComboBox5.SelectedIndex = -1 Then Exit Sub
        If AlternativeScriptList.Count > 0 Then
            InternalEdit = True
            ' Indexes AlternativeScriptList with the combo index, which holds only while Button8
            ' and Button11 keep the two lists in step.
            TextBox16.Text = AlternativeScriptList(ComboBox5.SelectedIndex).Title
            TextBox15.Text = AlternativeScriptList(ComboBox5.SelectedIndex).Description
            TextBox17.Text = AlternativeScriptList(ComboBox5.SelectedIndex).Name
            InternalEdit = False
        End If
    End Sub

    Public Class Alternative_Data
        Public Name, Title, Description As String
        Public Sub New(ByVal Name As String, ByVal Title As String, ByVal Description As String)
            Me.Name = Name
            Me.Title = Title
            Me.Description = Description
        End Sub
    End Class
    ''' <summary>
    ''' Adds a blank entry to both lists. Selecting it raises SelectedIndexChanged, which fills the
    ''' text boxes with the empty strings.
    ''' </summary>
    Private Sub Button8_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button8.Click
        Dim o As New Alternative_Data("", "", "")
        AlternativeScriptList.Add(o)
        ComboBox5.Items.Add(o.Name)
        ComboBox5.SelectedIndex = ComboBox5.Items.Count - 1
    End Sub
    ''' <summary>
    ''' Index is captured before removal because removing the combo item changes SelectedIndex.
    ''' Removing index 3 selects 2, while removing index 0 yields -1, which leaves nothing selected.
    ''' </summary>
    Private Sub Button11_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button11.Click
        If ComboBox5.SelectedIndex = -1 Then Exit Sub
        Dim Index As Integer = ComboBox5.SelectedIndex - 1
        ' The list is removed first, while SelectedIndex still points at the item being deleted.
        AlternativeScriptList.RemoveAt(ComboBox5.SelectedIndex)
        ComboBox5.Items.RemoveAt(ComboBox5.SelectedIndex)
        ComboBox5.SelectedIndex = Index
    End Sub
    ''' <summary>
    ''' The name is the only field shown in the combo, so edits go to both the combo item and the
    ''' list entry.
    ''' </summary>
    Private Sub TextBox17_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TextBox17.TextChanged
        If ComboBox5.SelectedIndex = -1 Or InternalEdit = True Then Exit Sub
        ComboBox5.Items(ComboBox5.SelectedIndex) = TextBox17.Text
        AlternativeScriptList(ComboBox5.SelectedIndex).Name = TextBox17.Text
    End Sub
    Private Sub TextBox16_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TextBox16.TextChanged
        If ComboBox5.SelectedIndex = -1 Or InternalEdit = True Then Exit Sub
        AlternativeScriptList(ComboBox5.SelectedIndex).Title = TextBox16.Text
    End Sub
    Private Sub TextBox15_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TextBox15.TextChanged
        If ComboBox5.SelectedIndex = -1 Or InternalEdit = True Then Exit Sub
        AlternativeScriptList(ComboBox5.SelectedIndex).Description = TextBox15.Text
    End Sub
    ''' <summary>
    ''' Moving Panel3 shifts every entry's screen position, so the layout is flagged for
    ''' recalculation.
    ''' </summary>
    Private Sub Panel3_LocationChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles Panel3.LocationChanged
        NeedsRecalc = True
        Me.Invalidate()
    End Sub
    Private Sub HScrollBar1_Scroll(ByVal sender As System.Object, ByVal e As System.Windows.Forms.ScrollEventArgs) Handles HScrollBar1.Scroll
        NeedsRecalc = True
        Me.Invalidate()
    End Sub
    Private Sub VScrollBar1_Scroll(ByVal sender As System.Object, ByVal e As System.Windows.Forms.ScrollEventArgs) Handles VScrollBar1.Scroll
        NeedsRecalc = True
        Me.Invalidate()
    End Sub
    Private Sub Button1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button1.Click
        CloseOpenPanel()
    End Sub
    Private Sub Button3_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button3.Click
        ' Copies the raw text with no CInt check, unlike the constructors.
        HighlightControl.Offset = TextBox1.Text
        Me.Invalidate()
    End Sub
    Private Sub Button6_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button6.Click
        CloseOpenPanel()
    End Sub
    Private Sub Button4_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button4.Click
        ' Implicit narrowing cast; the highlighted entry must belong to the SwapRange family,
        ' which includes the two Switch kinds.
        Dim c As Data_SwapRange = HighlightControl
        c.Offset = TextBox2.Text
        c.EndOffset = TextBox3.Text
        Me.Invalidate()
    End Sub

    ''' <summary>
    ''' The Panel3 forwarders pass Panel3-relative coordinates, which the overrides shift by
    ''' Panel3's position.
    ''' </summary>
    Private Sub Panel3_MouseMove(ByVal sender As System.Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles Panel3.MouseMove
        OnMouseMove(e)
    End Sub

    Private Sub Panel3_MouseLeave(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Panel3.MouseLeave
        OnMouseLeave(e)
    End Sub

    Private Sub Panel3_MouseDown(ByVal sender As System.Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles Panel3.MouseDown
        OnMouseDown(e)
    End Sub

    Private Sub Panel3_MouseUp(ByVal sender As System.Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles Panel3.MouseUp
        OnMouseUp(e)
    End Sub

    Private Sub Button9_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button9.Click
        CloseOpenPanel()
    End Sub
    Private Sub Button7_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button7.Click
        ' Implicit cast to Struct; the Struct editor writes name, offset and size back as text.
        Dim c As Struct = HighlightControl
        c.Name = TextBox6.Text
        c.Offset = TextBox5.Text
        c.Size = TextBox4.Text
        Me.Invalidate()
    End Sub
    Private Sub Button19_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button19.Click
        ' Implicit cast; works for both ReplaceInt and ReplaceShort since they share Data_Replace.
        Dim c As Data_Replace = HighlightControl
        c.Offset = TextBox12.Text
        c.Value = TextBox13.Text
        c.NewValue = TextBox14.Text
        Me.Invalidate()
    End Sub
    Private Sub Button15_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button15.Click
        CloseOpenPanel()
    End Sub
    Private Sub Button18_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button18.Click
        CloseOpenPanel()
    End Sub
    Private Sub ButtonItem31_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ButtonItem31.Click
        CloseOpenPanel()
    End Sub
    Private Sub ButtonItem34_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
        CloseOpenPanel()
    End Sub
    Private Sub Button13_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button13.Click
        ' SelectedItem is assigned to string fields, so an empty selection stores Nothing.
        Dim c As Data_Math = HighlightControl
        c.Offset = TextBox10.Text
        c.DataType = ComboBox2.SelectedItem
        c.Value = TextBox11.Text
        c.Type = ComboBox1.SelectedItem
        Me.Invalidate()
    End Sub
    ''' <summary>
    ''' Any open editor is committed first. ButtonDown and the highlight left set by OnMouseUp's
    ''' menu path are then cleared, and expanding the Struct forces a layout recalculation.
    ''' </summary>
    Private Sub MenuItem2_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MenuItem2.Activate
        If OpenPanel = True Then
            AcceptChanges()
            CloseOpenPanel()
        End If
        HighlightAddCommand = False
        ButtonDown = False
        Dim c As Struct = HighlightControl
        c.Collapsed = False
        HighlightControl = Nothing
        MenuItem2.Checked = True
        MenuItem3.Checked = False
        NeedsRecalc = True
        Me.Invalidate()
    End Sub
    ''' <summary>
    ''' Mirror of MenuItem2: commits, clears click state, and collapses the Struct that opened the
    ''' menu.
    ''' </summary>
    Private Sub MenuItem3_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MenuItem3.Activate
        If OpenPanel = True Then
            AcceptChanges()
            CloseOpenPanel()
        End If
        HighlightAddCommand = False
        ButtonDown = False
        Dim c As Struct = HighlightControl
        c.Collapsed = True
        HighlightControl = Nothing
        MenuItem3.Checked = True
        MenuItem2.Checked = False
        NeedsRecalc = True
        Me.Invalidate()
    End Sub
    Private Sub MenuItem1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MenuItem1.Activate
        AddToCurrentStruct(False, -1)
    End Sub
    Private Sub ButtonItem1_Activate(ByVal sender As Object, ByVal e As System.EventArgs) Handles ButtonItem1.Activate
        RemoveSelected()
    End Sub
    Private Sub ButtonItem2_Activate(ByVal sender As Object, ByVal e As System.EventArgs) Handles ButtonItem2.Activate
        MoveItemUp()
    End Sub
    Private Sub ButtonItem3_Activate(ByVal sender As Object, ByVal e As System.EventArgs) Handles ButtonItem3.Activate
        MoveItemDown()
    End Sub
    Private Sub ButtonItem4_Activate(ByVal sender As Object, ByVal e As System.EventArgs)
        If HighlightControl Is Nothing Then Exit Sub
        If HighlightControl.BaseClassName = "Struct" Then
            Dim a As Struct
            a = DirectCast(HighlightControl, Struct)
            If a.Children.Count > 0 Then
                AddToCurrentStruct(True, 0)
            Else
                AddToCurrentStruct(False, -1)
            End If
        Else
            AddToCurrentStruct(True, -1)
        End If

    End Sub
    ''' <summary>
    ''' This run of items passes False as the second argument, while the run from MenuButtonItem43
    ''' on passes True for the same command kinds; the enum value picks the kind to add.
    ''' </summary>
    Private Sub MenuButtonItem1_Activate(ByVal sender As Object, ByVal e As System.EventArgs) Handles MenuButtonItem1.Activate
        AddToCurrentStruct(CommandSelection.EnumCommandString.Struct, False)
    End Sub
    Private Sub MenuButtonItem11_Activate(ByVal sender As Object, ByVal e As System.EventArgs) Handles MenuButtonItem11.Activate
        AddToCurrentStruct(CommandSelection.EnumCommandString.IntSwap, False)
    End Sub
    Private Sub MenuButtonItem12_Activate(ByVal sender As Object, ByVal e As System.EventArgs) Handles MenuButtonItem12.Activate
        AddToCurrentStruct(CommandSelection.EnumCommandString.ShortSwap, False)
    End Sub
    Private Sub MenuButtonItem13_Activate(ByVal sender As Object, ByVal e As System.EventArgs) Handles MenuButtonItem13.Activate
        AddToCurrentStruct(CommandSelection.EnumCommandString.IntSwapRange, False)
    End Sub
    Private Sub MenuButtonItem14_Activate(ByVal sender As Object, ByVal e As System.EventArgs) Handles MenuButtonItem14.Activate
        AddToCurrentStruct(CommandSelection.EnumCommandString.ShortSwapRange, False)
    End Sub
    Private Sub MenuButtonItem15_Activate(ByVal sender As Object, ByVal e As System.EventArgs) Handles MenuButtonItem15.Activate
        AddToCurrentStruct(CommandSelection.EnumCommandString.IntClear, False)
    End Sub
    Private Sub MenuButtonItem16_Activate(ByVal sender As Object, ByVal e As System.EventArgs) Handles MenuButtonItem16.Activate
        AddToCurrentStruct(CommandSelection.EnumCommandString.ShortClear, False)
    End Sub
    Private Sub MenuButtonItem6_Activate(ByVal sender As Object, ByVal e As System.EventArgs) Handles MenuButtonItem6.Activate
        AddToCurrentStruct(CommandSelection.EnumCommandString.ClearRange, False)
    End Sub
    Private Sub MenuButtonItem17_Activate(ByVal sender As Object, ByVal e As System.EventArgs) Handles MenuButtonItem17.Activate
        AddToCurrentStruct(CommandSelection.EnumCommandString.ReplaceInt, False)
    End Sub
    Private Sub MenuButtonItem18_Activate(ByVal sender As Object, ByVal e As System.EventArgs) Handles MenuButtonItem18.Activate
        AddToCurrentStruct(CommandSelection.EnumCommandString.ReplaceShort, False)
    End Sub
    Private Sub MenuButtonItem19_Activate(ByVal sender As Object, ByVal e As System.EventArgs) Handles MenuButtonItem19.Activate
        AddToCurrentStruct(CommandSelection.EnumCommandString.SwitchInt, False)
    End Sub
    Private Sub MenuButtonItem20_Activate(ByVal sender As Object, ByVal e As System.EventArgs) Handles MenuButtonItem20.Activate
        AddToCurrentStruct(CommandSelection.EnumCommandString.SwitchShort, False)
    End Sub
    Private Sub MenuButtonItem4_Activate(ByVal sender As Object, ByVal e As System.EventArgs) Handles MenuButtonItem4.Activate
        AddToCurrentStruct(CommandSelection.EnumCommandString.TagRef, False)
    End Sub
    Private Sub MenuButtonItem10_Activate(ByVal sender As Object, ByVal e As System.EventArgs) Handles MenuButtonItem10.Activate
        AddToCurrentStruct(CommandSelection.EnumCommandString.Math, False)
    End Sub
    Private Sub MenuButtonItem8_Activate(ByVal sender As Object, ByVal e As System.EventArgs) Handles MenuButtonItem8.Activate
        AddToCurrentStruct(CommandSelection.EnumCommandString.RawData, False)
    End Sub
    Private Sub DropDownMenuItem1_Activate(ByVal sender As Object, ByVal e As System.EventArgs) Handles DropDownMenuItem1.Activate
        AddToCurrentStruct(CommandSelection.EnumCommandString.Struct, False)
    End Sub

    ''' <summary>
    ''' Only a Struct asks for confirmation before deletion. Declining clears the highlight and
    ''' ButtonDown left over from the menu click.
    ''' </summary>
    Private Sub MenuButtonItem21_Activate(ByVal sender As Object, ByVal e As System.EventArgs) Handles MenuButtonItem21.Activate
        If HighlightControl Is Nothing Then Exit Sub
        If HighlightControl.ClassName = "Struct" Then
            If MsgBox("Are you sure you would like to delete this structure?", vbYesNo) = MsgBoxResult.Yes Then
                RemoveSelected()
            Else
                HighlightControl = Nothing
                ButtonDown = False
                Invalidate()
            End If
        Else
            RemoveSelected()
        End If
    End Sub
    ''' <summary>
    ''' The delete item is disabled when the menu was opened on MainStruct, so the root cannot be
    ''' removed from this menu.
    ''' </summary>
    Private Sub ContextMenu1_BeforePopup(ByVal sender As Object, ByVal e As TD.SandBar.MenuPopupEventArgs) Handles ContextMenu1.BeforePopup
        If HighlightControl Is MainStruct Then
            MenuButtonItem21.Enabled = False
        Else
            MenuButtonItem21.Enabled = True
        End If
    End Sub
    ''' <summary>
    ''' The attribute type is kept only when Type is exactly "Attribute", a case-sensitive test,
    ''' while ComboBox3's handler compares in lower case.
    ''' </summary>
    Private Sub Button16_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button16.Click
        Dim c As Data_RawData = HighlightControl
        c.Offset = TextBox9.Text
        c.Type = ComboBox3.SelectedItem
        If c.Type = "Attribute" Then
            c.HasAttrType = True
            c.AttrType = ComboBox4.SelectedItem
        Else
            c.HasAttrType = False
            c.AttrType = Nothing
        End If
        Me.Invalidate()
    End Sub

    ''' <summary>
    ''' ComboBox4 is enabled only for "attribute", and it falls back to its first item, so it must
    ''' hold at least one item.
    ''' </summary>
    Private Sub ComboBox3_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ComboBox3.SelectedIndexChanged

        Select Case LCase(ComboBox3.SelectedItem)
            Case "attribute"
                ComboBox4.Enabled = True
                If ComboBox4.SelectedItem Is Nothing = True Then ComboBox4.SelectedItem = ComboBox4.Items(0)
            Case Else
                ComboBox4.Enabled = False
        End Select
    End Sub

    Private Sub MenuButtonItem43_Activate(ByVal sender As Object, ByVal e As System.EventArgs) Handles MenuButtonItem43.Activate
        AddToCurrentStruct(CommandSelection.EnumCommandString.Struct, True)
    End Sub

    Private Sub MenuButtonItem41_Activate(ByVal sender As Object, ByVal e As System.EventArgs) Handles MenuButtonItem41.Activate
        AddToCurrentStruct(CommandSelection.EnumCommandString.IntSwap, True)
    End Sub

    Private Sub MenuButtonItem42_Activate(ByVal sender As Object, ByVal e As System.EventArgs) Handles MenuButtonItem42.Activate
        AddToCurrentStruct(CommandSelection.EnumCommandString.ShortSwap, True)
    End Sub

    Private Sub MenuButtonItem28_Activate(ByVal sender As Object, ByVal e As System.EventArgs) Handles MenuButtonItem28.Activate
        AddToCurrentStruct(CommandSelection.EnumCommandString.IntSwapRange, True)
    End Sub

    Private Sub MenuButtonItem29_Activate(ByVal sender As Object, ByVal e As System.EventArgs) Handles MenuButtonItem29.Activate
        AddToCurrentStruct(CommandSelection.EnumCommandString.ShortSwapRange, True)
    End Sub

    Private Sub MenuButtonItem25_Activate(ByVal sender As Object, ByVal e As System.EventArgs) Handles MenuButtonItem25.Activate
        AddToCurrentStruct(CommandSelection.EnumCommandString.IntClear, True)
    End Sub

    Private Sub MenuButtonItem26_Activate(ByVal sender As Object, ByVal e As System.EventArgs) Handles MenuButtonItem26.Activate
        AddToCurrentStruct(CommandSelection.EnumCommandString.ShortClear, True)
    End Sub

    Private Sub MenuButtonItem30_Activate(ByVal sender As Object, ByVal e As System.EventArgs) Handles MenuButtonItem30.Activate
        AddToCurrentStruct(CommandSelection.EnumCommandString.ClearRange, True)
    End Sub

    Private Sub MenuButtonItem35_Activate(ByVal sender As Object, ByVal e As System.EventArgs) Handles MenuButtonItem35.Activate
        AddToCurrentStruct(CommandSelection.EnumCommandString.ReplaceInt, True)
    End Sub

    Private Sub MenuButtonItem36_Activate(ByVal sender As Object, ByVal e As System.EventArgs) Handles MenuButtonItem36.Activate
        AddToCurrentStruct(CommandSelection.EnumCommandString.ReplaceShort, True)
    End Sub

    Private Sub MenuButtonItem32_Activate(ByVal sender As Object, ByVal e As System.EventArgs) Handles MenuButtonItem32.Activate
        AddToCurrentStruct(CommandSelection.EnumCommandString.SwitchInt, True)
    End Sub

    Private Sub MenuButtonItem33_Activate(ByVal sender As Object, ByVal e As System.EventArgs) Handles MenuButtonItem33.Activate
        AddToCurrentStruct(CommandSelection.EnumCommandString.SwitchShort, True)
    End Sub

    Private Sub MenuButtonItem38_Activate(ByVal sender As Object, ByVal e As System.EventArgs) Handles MenuButtonItem38.Activate
        AddToCurrentStruct(CommandSelection.EnumCommandString.TagRef, True)
    End Sub

    Private Sub MenuButtonItem37_Activate(ByVal sender As Object, ByVal e As System.EventArgs) Handles MenuButtonItem37.Activate
        AddToCurrentStruct(CommandSelection.EnumCommandString.Math, True)
    End Sub

    Private Sub MenuButtonItem39_Activate(ByVal sender As Object, ByVal e As System.EventArgs) Handles MenuButtonItem39.Activate
        AddToCurrentStruct(CommandSelection.EnumCommandString.RawData, True)
    End Sub

    Private Sub Button5_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button5.Click
        CloseAlternativePanel()
    End Sub

    ''' <summary>
    ''' A checked ButtonItem4 acts as a close button through Button5. Otherwise any open editor is
    ''' committed, and the alternative-script panel becomes the open panel, with click state cleared
    ''' and layout recalculated.
    ''' </summary>
    Private Sub ButtonItem4_Activate_1(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ButtonItem4.Activate
        If ButtonItem4.Checked = True Then
            Button5.PerformClick()
        Else
            If OpenPanel = True Then
                AcceptChanges()
                CloseOpenPanel()
            End If
            HighlightAddCommand = False
            ButtonDown = False
            HighlightControl = Nothing
            OpenPanelControl = AlternativeScriptPanel
            AlternativeScriptPanel.Visible = True
            ButtonItem4.Checked = True
            OpenPanel = True
            NeedsRecalc = True
            Me.Invalidate()
        End If
    End Sub
End Class
