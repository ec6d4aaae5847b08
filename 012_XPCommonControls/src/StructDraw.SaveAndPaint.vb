' Saves a tree of nested structs and their data commands to an XML conversion script, opens the
' matching editor panel for the highlighted item, and paints the tree as indented rows. Both the
' saver and the painter walk the tree without recursion. Each struct's Tag is a cursor to its next
' child and OldParent is the link back up, so any code that walks the tree must reset Tag first.
' ButtonClicked sets NeedsRecalc and invalidates, so the next OnPaint recomputes every bound,
' scroll range and OldParentChildIndex. Later paints reuse the cached bounds. Option Strict Off
' allows the implicit downcasts from Data to the specific command types used throughout.
Option Strict Off
Option Explicit On 
Imports System.Drawing.Drawing2D
Imports SandBar
Imports System.Xml
Imports XPWindows.SandBar
Imports Skybound.VisualStyles
Imports System.ComponentModel

Partial Public Class StructDraw
    Inherits System.Windows.Forms.UserControl

    ''' <summary>
    ''' Writes the whole tree as XML: a Tag element with script metadata, then nested Struct
    ''' elements whose children are written in list order. Each child becomes a command element
    ''' named after its ClassName. Overwrites the target file.
    ''' </summary>
    Public Sub SaveFile(ByVal Filename As String, Optional ByVal SaveOnly As Boolean = False)
        Dim Code As Struct
        Dim CurrentData As Data
        Dim Writer As XmlTextWriter

        ' With no tree the method returns before any writer is created, so no file is created or
        ' truncated.
        If MainStruct Is Nothing Then Exit Sub
        ' When SaveOnly is set and a file is already open, the stored Me.Filename is used and the
        ' Filename argument is ignored.
        If SaveOnly And FileOpen Then
            Writer = New XmlTextWriter(Me.Filename, Nothing)
        Else
            Writer = New XmlTextWriter(Filename, Nothing)
        End If
        With Writer
            ' Indents one tab per nesting level, so the file mirrors the struct hierarchy.
            .Formatting = Formatting.Indented
            .IndentChar = ControlChars.Tab
            .Indentation = 1

            .WriteStartDocument()
            .WriteComment("Halo Tag Converter: Conversion Script")
            .WriteStartElement("Tag")
            .WriteAttributeString("Name", TextBox8.Text)
            .WriteAttributeString("RevisionNumber", TextBox7.Text)

            If (Not AlternativeScriptList Is Nothing) Then
                For Each i As Alternative_Data In AlternativeScriptList
                    .WriteStartElement("AlternativeScript")
                    .WriteAttributeString("Name", i.Name)
                    .WriteAttributeString("Title", i.Title)
                    .WriteAttributeString("Description", i.Description)
                    .WriteEndElement()
                Next
            End If

            ' Index 0 of ComboBox6 never produces a ToolType element; only a later selection is
            ' saved.
            If (ComboBox6.SelectedIndex > 0) Then
                .WriteStartElement("ToolType")
                .WriteAttributeString("Name", ComboBox6.SelectedItem)
                .WriteEndElement()
            End If

            ' Code is the struct being walked, and its Tag is the index of the child to read next.
            ' The root starts at 0 because its element is written here, outside the loop.
            Code = MainStruct
            CurrentData = Code
            Code.Tag = 0


            .WriteStartElement("Struct")
            .WriteAttributeString("Offset", Code.Offset.ToString)
            .WriteAttributeString("Name", "Main")
            .WriteAttributeString("Size", Code.Size.ToString)

            ' An empty root skips the loop. EndLoop then closes the root Struct, and
            ' WriteEndDocument closes the still-open Tag element.
            If Code.Children.Count = 0 Then GoTo EndLoop
            Do
NextChild:
                ' NextChild is also the jump target when climbing back up finds a parent with
                ' unvisited children.
                CurrentData = Code.Children(Code.Tag)

                Select Case CurrentData.BaseClassName
                    Case "Struct"
                        ' Descends into the child struct, so later reads come from its own
                        ' Children list.
                        Code = CurrentData
                        .WriteStartElement("Struct")
                        .WriteAttributeString("Offset", Code.Offset.ToString)
                        .WriteAttributeString("Name", Code.Name)
                        .WriteAttributeString("Size", Code.Size.ToString)
                        If Code.Children.Count > 0 Then
                            ' The cursor is set to -1 because Incriment adds 1 before the next
                            ' read, making the first child index 0.
                            Code.Tag = -1
                            GoTo Incriment
                        Else
                            ' An empty struct is closed at once with an Empty marker. Code moves
                            ' back to the parent so that Incriment advances the parent's cursor
                            ' past this struct.
                            .WriteComment("Empty")
                            .WriteEndElement()
                            If Code Is MainStruct Then GoTo existloop
                            Code = Code.OldParent
                        End If

                    Case "Data"
                        ' The element name comes from ClassName, so different Data subclasses
                        ' produce differently named elements with the same Offset attribute.
                        .WriteStartElement(CurrentData.ClassName)
                        .WriteAttributeString("Offset", CurrentData.Offset.ToString)
                        .WriteEndElement()

                    Case "SwapRange"
                        Dim SumData As Data_SwapRange = CurrentData
                        .WriteStartElement(SumData.ClassName)
                        .WriteAttributeString("Start", CurrentData.Offset.ToString)
                        .WriteAttributeString("End", SumData.EndOffset.ToString)
                        .WriteEndElement()

                    Case "Switch"
                        ' Switch reuses Data_SwapRange. It differs from SwapRange only in naming
                        ' its two offsets OffsetA and OffsetB instead of Start and End.
                        Dim SumData As Data_SwapRange = CurrentData
                        .WriteStartElement(SumData.ClassName)
                        .WriteAttributeString("OffsetA", CurrentData.Offset.ToString)
                        .WriteAttributeString("OffsetB", SumData.EndOffset.ToString)
                        .WriteEndElement()

                    Case "Math"
                        Dim SumData As Data_Math = CurrentData
                        .WriteStartElement(SumData.ClassName)
                        .WriteAttributeString("Type", SumData.Type)
                        .WriteAttributeString("Offset", SumData.Offset)
                        .WriteAttributeString("Value", SumData.Value)
                        .WriteAttributeString("DataType", SumData.DataType)
                        .WriteEndElement()

                    Case "RawData"
                        Dim SumData As Data_RawData = CurrentData
                        .WriteStartElement(SumData.ClassName)
                        .WriteAttributeString("Type", SumData.Type)
                        .WriteAttributeString("Offset", SumData.Offset)
                        ' AttrType is written only when HasAttrType is set, so the attribute is
                        ' absent rather than empty otherwise.
                        If SumData.HasAttrType Then .WriteAttributeString("AttrType", SumData.AttrType)
                        .WriteEndElement()

                    Case "Replace"
                        Dim SumData As Data_Replace = CurrentData
                        .WriteStartElement(SumData.ClassName)
                        .WriteAttributeString("Offset", CurrentData.Offset.ToString)
                        .WriteAttributeString("ReplaceValue", SumData.Value)
                        .WriteAttributeString("NewValue", SumData.NewValue)
                        .WriteEndElement()
                End Select

Incriment:
                ' Advances the current struct's cursor. Reaching Children.Count means every child
                ' of this struct has been written.
                Code.Tag += 1

                If Code.Tag = Code.Children.Count Then
                    If Code Is MainStruct Then GoTo EndLoop
                    ' Climbs toward the root, closing one Struct element per level. It stops at
                    ' the first ancestor that still has children to write.
                    Do Until Code Is MainStruct
                        Code = Code.OldParent
                        ' The writer closes its innermost open element, which is the struct just
                        ' finished, not the parent that Code now points at.
                        .WriteEndElement()
                        Code.Tag += 1
                        If Code.Tag < Code.Children.Count Then GoTo NextChild
                    Loop
                    GoTo EndLoop
                End If
            Loop
' Trace for Main with children [Data A, Struct S [Data B]]. A is written and Main.Tag becomes 1. S
' is opened and its Tag goes -1 then 0, and B is written. S.Tag becomes 1, which equals its count,
' so the walk climbs. S is closed and Main.Tag becomes 2, which is not below 2, so control arrives
' here.
EndLoop:
            ' Closes the root Struct element. WriteEndDocument then closes the Tag element and
            ' ends the document before the file is closed.
            .WriteEndElement()
            .WriteEndDocument()
            .Close()
        End With
existloop:
    End Sub
    ''' <summary>
    ''' Opens the editor panel matching the highlighted item's kind and fills it from that item. It
    ''' also sets the form's Enter-key button and decides which toolbar items may act on the item.
    ''' </summary>
    Private Sub ButtonClicked()
        ButtonItem1.Enabled = True
        ' LCase makes the match ignore the casing of BaseClassName. A kind not listed shows no
        ' panel but still updates the toolbar and repaints.
        Select Case LCase(HighlightControl.BaseClassName)
            Case "data"
                IntSwapPanel.Visible = True
                Label1.Text = HighlightControl.ClassName
                OpenPanelControl = IntSwapPanel
                ' AcceptButton makes Enter press this panel's confirm button, so each panel sets
                ' its own.
                Me.AcceptButton = Button3
                TextBox1.Text = HighlightControl.Offset.ToString

            Case "math"
                MathPanel.Visible = True
                OpenPanelControl = MathPanel
                Me.AcceptButton = Button13
                Dim SumData As Data_Math = HighlightControl
                TextBox10.Text = HighlightControl.Offset
                ' IndexOf returns -1 for a value not in the list, which leaves the combo box with
                ' no selection rather than raising an error.
                ComboBox2.SelectedIndex = ComboBox2.Items.IndexOf(SumData.DataType)
                TextBox11.Text = SumData.Value
                ComboBox1.SelectedIndex = ComboBox1.Items.IndexOf(SumData.Type)

            Case "rawdata"
                RawDataPanel.Visible = True
                OpenPanelControl = RawDataPanel
                Me.AcceptButton = Button16
                Dim SumData As Data_RawData = HighlightControl
                TextBox9.Text = HighlightControl.Offset
                ComboBox4.Enabled = True
                ComboBox3.SelectedIndex = ComboBox3.Items.IndexOf(SumData.Type)
                ' ComboBox4 is enabled first and then disabled only when the item has no AttrType,
                ' so it never stays disabled from an earlier item.
                If Not SumData.HasAttrType Then
                    ComboBox4.Enabled = False
                Else
                    ComboBox4.SelectedIndex = ComboBox4.Items.IndexOf(SumData.AttrType)
                End If

            Case "switch"
                ' Switch and SwapRange share the IntSwapRange panel. Only the two field captions
                ' change.
                Label3.Text = "OffsetA"
                Label5.Text = "OffsetB"
                IntSwapRange.Visible = True
                Label4.Text = HighlightControl.ClassName
                OpenPanelControl = IntSwapRange
                Me.AcceptButton = Button4
                Dim SumData As Data_SwapRange = HighlightControl
                TextBox2.Text = HighlightControl.Offset.ToString
                TextBox3.Text = SumData.EndOffset.ToString

            Case "swaprange"
                Label3.Text = "Start"
                Label5.Text = "End"
                IntSwapRange.Visible = True
                Label4.Text = HighlightControl.ClassName
                OpenPanelControl = IntSwapRange
                Me.AcceptButton = Button4
                Dim SumData As Data_SwapRange = HighlightControl
                TextBox2.Text = HighlightControl.Offset.ToString
                TextBox3.Text = SumData.EndOffset.ToString

            Case "replace"
                ReplacePanel.Visible = True
                Label24.Text = HighlightControl.ClassName
                OpenPanelControl = ReplacePanel
                Me.AcceptButton = Button19
                Dim SumData As Data_Replace = HighlightControl
                TextBox12.Text = HighlightControl.Offset.ToString
                TextBox13.Text = SumData.Value
                TextBox14.Text = SumData.NewValue

            Case "struct"
                StructPanel.Visible = True
                OpenPanelControl = StructPanel
                Me.AcceptButton = Button7
                Dim SumData As Struct = HighlightControl
                ' The root struct cannot have its name or offset edited, and all three toolbar
                ' items are disabled for it.
                If SumData Is MainStruct Then
                    TextBox6.Text = "Main"
                    TextBox6.Enabled = False
                    TextBox5.Text = "0"
                    TextBox5.Enabled = False
                    ButtonItem2.Enabled = False
                    ButtonItem3.Enabled = False
                    ButtonItem1.Enabled = False
                Else
                    TextBox6.Enabled = True
                    TextBox5.Enabled = True
                    ButtonItem2.Enabled = True
                    ButtonItem3.Enabled = True
                    ButtonItem1.Enabled = True
                End If
                TextBox6.Text = HighlightControl.Name
                TextBox5.Text = SumData.Offset.ToString
                TextBox4.Text = SumData.Size.ToString

        End Select

        ' For items other than the root, ButtonItem2 is disabled on the first child and
        ' ButtonItem3 on the last child of the parent. With three children, index 0 disables only
        ' ButtonItem2, index 2 only ButtonItem3, and index 1 neither. OldParentChildIndex of
        ' structs is refreshed during OnPaint's recalculation.
        If Not HighlightControl Is MainStruct Then
            If HighlightControl.OldParentChildIndex = 0 Then
                ButtonItem2.Enabled = False
            Else
                ButtonItem2.Enabled = True
            End If

            If HighlightControl.OldParentChildIndex = HighlightControl.OldParent.Children.Count - 1 Then
                ButtonItem3.Enabled = False
            Else
                ButtonItem3.Enabled = True
            End If
        End If

        ' Forces the next paint to rebuild the layout rather than reuse cached bounds.
        NeedsRecalc = True
        Me.Invalidate()
    End Sub
    ''' <summary>
    ''' Paints the tree through a depth-first walk that uses the same Tag and OldParent cursor
    ''' scheme as SaveFile. Rows are drawn as they are reached. A struct is drawn only after all its
    ''' children are visited, because during recalculation its height is built up from them.
    ''' </summary>
    Protected Overrides Sub OnPaint(ByVal e As System.Windows.Forms.PaintEventArgs)
        Dim g As Graphics = e.Graphics

        g.Clear(SystemColors.Control)

        ' In the designer there is no tree, so a sample root struct is drawn below Panel4 and the
        ' method returns.
        If Me.DesignMode = True Then
            Dim Structs As New Struct("Main", "0", "0", 0, 0)
            Structs.Bounds.Y += Panel4.Height
            PaintStruct(g, Structs.Bounds, MainStructImage, SystemColors.Control, True)
            g.DrawString(Structs.Name, Me.Font, Brushes.White, Structs.Bounds.X + 5, Structs.Bounds.Y + 2)
            g.DrawString("Offset: " & Structs.Offset.ToString, Me.Font, Brushes.White, Structs.Bounds.X + 154, Structs.Bounds.Y + 2)
            g.DrawString("Size: " & Structs.Size.ToString, Me.Font, Brushes.White, Structs.Bounds.X + 256, Structs.Bounds.Y + 2)
            If AddCommandImg Is Nothing = False Then
                g.DrawImage(AddCommandImg, Structs.AddCommandButtonImageBounds)
            End If
            Exit Sub
        End If

        ' With no tree nothing is drawn, and the flag is cleared so the layout is not considered
        ' pending.
        If (MainStruct Is Nothing) = True Then
            NeedsRecalc = False
            Exit Sub
        End If

        Dim CurrentStruct As Struct = MainStruct
        Dim TabSize As Integer
        Dim CoordsY As Integer
        Dim CoordsX As Integer

        If NeedsRecalc = True Then
            ' Hides every item before the walk. Items under collapsed structs are never reached,
            ' so they stay hidden.
            For Each i As Data In ControlList
                If i Is Nothing = False Then
                    i.Visible = False
                End If
            Next
            CurrentStruct.ResetBounds()
            ' The root is shifted by the scroll positions and by Panel3's position, so scrolling
            ' moves the whole tree.
            CurrentStruct.Bounds.X -= HScrollBar1.Value
            CurrentStruct.Bounds.Y -= VScrollBar1.Value
            CurrentStruct.Bounds.Y += Panel3.Top
            CurrentStruct.Bounds.X += Panel3.Left
        End If

        MainStruct.Visible = True
        TabSize = 1
        ' CoordsY tracks the top of the last placed row. Each new row is placed 28 pixels below
        ' it.
        CoordsY = 8 - VScrollBar1.Value + Panel3.Top
        CoordsX = HScrollBar1.Value + Panel3.Left

        ' -1 so that the first increment in the loop selects child 0.
        CurrentStruct.Tag = -1

        Do
            ' A collapsed struct is forced to a 21-pixel header on every pass, whatever height
            ' ResetBounds gave it.
            If CurrentStruct.Collapsed = True Then
                CurrentStruct.Bounds.Height = 21
            End If

            ' The cursor advances only for expanded structs with children. Collapsed or empty
            ' structs go straight to the finishing branch.
            If CurrentStruct.Children.Count > 0 And CurrentStruct.Collapsed = False Then CurrentStruct.Tag += 1

            ' This branch finishes a struct: its children are exhausted, or it has none, or it is
            ' collapsed.
            If CurrentStruct.Tag = CurrentStruct.Children.Count Or CurrentStruct.Children.Count = 0 Or CurrentStruct.Collapsed = True Then
                ' Image choice: a highlighted struct uses the Down image while the button is held
                ' and the Sel image otherwise. Highlighting only its add-command button leaves the
                ' normal image. The root uses the Main variants.
                If CurrentStruct Is HighlightControl And HighlightAddCommand = False Then
                    If ButtonDown = True Then
                        If CurrentStruct Is MainStruct Then
                            PaintStruct(g, CurrentStruct.Bounds, MainStructDownImage, SystemColors.Control, CurrentStruct.Collapsed)
                        Else
                            PaintStruct(g, CurrentStruct.Bounds, StructDownImage, SystemColors.Control, CurrentStruct.Collapsed)
                        End If
                        g.DrawString(CurrentStruct.Name, Me.Font, Brushes.White, CurrentStruct.Bounds.X + 5, CurrentStruct.Bounds.Y + 2)
                        g.DrawString("Offset: " & CurrentStruct.Offset.ToString, Me.Font, Brushes.White, CurrentStruct.Bounds.X + 156, CurrentStruct.Bounds.Y + 2)
                        g.DrawString("Size: " & CurrentStruct.Size.ToString, Me.Font, Brushes.White, CurrentStruct.Bounds.X + 256, CurrentStruct.Bounds.Y + 2)
                    Else
                        If CurrentStruct Is MainStruct Then
                            PaintStruct(g, CurrentStruct.Bounds, MainStructSelImage, SystemColors.Control, CurrentStruct.Collapsed)
                        Else
                            PaintStruct(g, CurrentStruct.Bounds, StructSelImage, SystemColors.Control, CurrentStruct.Collapsed)
                        End If
                        g.DrawString(CurrentStruct.Name, Me.Font, Brushes.White, CurrentStruct.Bounds.X + 5, CurrentStruct.Bounds.Y + 2)
                        g.DrawString("Offset: " & CurrentStruct.Offset.ToString, Me.Font, Brushes.White, CurrentStruct.Bounds.X + 156, CurrentStruct.Bounds.Y + 2)
                        g.DrawString("Size: " & CurrentStruct.Size.ToString, Me.Font, Brushes.White, CurrentStruct.Bounds.X + 256, CurrentStruct.Bounds.Y + 2)
                    End If
                Else
                    If CurrentStruct Is MainStruct Then
                        PaintStruct(g, CurrentStruct.Bounds, MainStructImage, SystemColors.Control, CurrentStruct.Collapsed)
                    Else
                        PaintStruct(g, CurrentStruct.Bounds, StructImage, SystemColors.Control, CurrentStruct.Collapsed)
                    End If
                    g.DrawString(CurrentStruct.Name, Me.Font, Brushes.White, CurrentStruct.Bounds.X + 5, CurrentStruct.Bounds.Y + 2)
                    g.DrawString("Offset: " & CurrentStruct.Offset.ToString, Me.Font, Brushes.White, CurrentStruct.Bounds.X + 156, CurrentStruct.Bounds.Y + 2)
                    g.DrawString("Size: " & CurrentStruct.Size.ToString, Me.Font, Brushes.White, CurrentStruct.Bounds.X + 256, CurrentStruct.Bounds.Y + 2)
                End If

                ' When only the add-command button is highlighted, it gets a window-colored fill
                ' with a translucent highlight tint (alpha 77) and a highlight outline.
                If CurrentStruct Is HighlightControl And HighlightAddCommand = True Then
                    g.FillRectangle(SystemBrushes.Window, CurrentStruct.AddCommandButtonBounds)
                    Using HighlightBrush As New SolidBrush(Color.FromArgb(77, SystemColors.Highlight))
                        g.FillRectangle(HighlightBrush, CurrentStruct.AddCommandButtonBounds)
                    End Using
                    g.DrawRectangle(System.Drawing.SystemPens.Highlight, CurrentStruct.AddCommandButtonBounds)
                End If

                If AddCommandImg Is Nothing = False Then
                    g.DrawImage(AddCommandImg, CurrentStruct.AddCommandButtonImageBounds)
                End If

                ' Finishing the root ends the walk, since the root has no parent to climb to.
                If CurrentStruct Is MainStruct Then
                    Exit Do
                End If

                ' The finished struct's height plus an 8-pixel gap is added to its parent. The
                ' parent is also widened to at least the child's width plus 16.
                If NeedsRecalc = True Then
                    CurrentStruct.OldParent.Bounds.Height += CurrentStruct.Bounds.Height + 8
                    If CurrentStruct.Bounds.Width + 16 >= CurrentStruct.OldParent.Bounds.Width Then
                        CurrentStruct.OldParent.Bounds.Width = CurrentStruct.Bounds.Width + 16
                    End If
                    ' The 28 is subtracted because the next placement adds 28 back. Example: a
                    ' struct at Y 100 with height 49 gives CoordsY 129, so the next row lands at
                    ' 157, which is 8 below its bottom at 149.
                    CoordsY = (CurrentStruct.Bounds.Y + CurrentStruct.Bounds.Height) + 8 - 28
                End If
                ' Returns to the parent, whose Tag still points at this struct, and reduces the
                ' indent by one level.
                CurrentStruct = CurrentStruct.OldParent
                TabSize -= 1
            ElseIf Not CurrentStruct.Children(CurrentStruct.Tag).GetType Is GetType(Struct) Then
                If NeedsRecalc = True Then
                    ' Each command row adds 28 pixels to the enclosing struct's height.
                    CurrentStruct.Bounds.Height += 28
                End If
                Dim CurrentData As Data = CurrentStruct.Children(CurrentStruct.Tag)
                CurrentData.Visible = True

                If NeedsRecalc = True Then
                    CurrentData.ResetBounds()

                    If CurrentData.Bounds.Width + 16 >= CurrentStruct.Bounds.Width Then
                        CurrentStruct.Bounds.Width = CurrentData.Bounds.Width + 16
                    End If
                    ' X indents 8 pixels per level. For example, level 2 with CoordsX 0 gives X
                    ' 16.
                    CurrentData.Bounds.X = TabSize * 8 - CoordsX
                    CurrentData.Bounds.Y = CoordsY + 28
                    CoordsY += 28
                End If

                Dim FontColor As SolidBrush

                ' A highlighted row gets a window fill with a highlight tint: alpha 127 and darker
                ' text while the button is held, alpha 77 otherwise.
                If CurrentData Is HighlightControl Then
                    If ButtonDown = True Then
                        ' Width and height are reduced by 1 so the outline stays inside the item's
                        ' bounds.
                        g.FillRectangle(SystemBrushes.Window, CurrentData.Bounds.X, CurrentData.Bounds.Y, CurrentData.Bounds.Width - 1, CurrentData.Bounds.Height - 1)
                        Using HighlightBrush As New SolidBrush(Color.FromArgb(127, SystemColors.Highlight))
                            g.FillRectangle(HighlightBrush, CurrentData.Bounds.X, CurrentData.Bounds.Y, CurrentData.Bounds.Width - 1, CurrentData.Bounds.Height - 1)
                        End Using
                        g.DrawRectangle(System.Drawing.SystemPens.Highlight, CurrentData.Bounds.X, CurrentData.Bounds.Y, CurrentData.Bounds.Width - 1, CurrentData.Bounds.Height - 1)
                        FontColor = SystemBrushes.ControlDarkDark
                    Else
                        FontColor = SystemBrushes.ControlText
                        g.FillRectangle(SystemBrushes.Window, CurrentData.Bounds.X, CurrentData.Bounds.Y, CurrentData.Bounds.Width - 1, CurrentData.Bounds.Height - 1)
                        Using HighlightBrush As New SolidBrush(Color.FromArgb(77, SystemColors.Highlight))
                            g.FillRectangle(HighlightBrush, CurrentData.Bounds.X, CurrentData.Bounds.Y, CurrentData.Bounds.Width - 1, CurrentData.Bounds.Height - 1)
                        End Using
                        g.DrawRectangle(System.Drawing.SystemPens.Highlight, CurrentData.Bounds.X, CurrentData.Bounds.Y, CurrentData.Bounds.Width - 1, CurrentData.Bounds.Height - 1)
                    End If
                Else
                    FontColor = SystemBrushes.ControlText
                    ' The gradient brush is created for each row and disposed right after the
                    ' fill.
                    Dim Brushes As New LinearGradientBrush(CurrentData.Bounds, SystemColors.ControlLightLight, SystemColors.ControlLight, LinearGradientMode.Horizontal)
                    g.FillRectangle(Brushes, CurrentData.Bounds.X, CurrentData.Bounds.Y, CurrentData.Bounds.Width - 1, CurrentData.Bounds.Height - 1)
                    Brushes.Dispose()
                    g.DrawRectangle(System.Drawing.SystemPens.ControlDark, CurrentData.Bounds.X, CurrentData.Bounds.Y, CurrentData.Bounds.Width - 1, CurrentData.Bounds.Height - 1)
                End If

                g.DrawString(CurrentData.Name, Me.Font, FontColor, CurrentData.Bounds.X + 5, CurrentData.Bounds.Y + 2)
                ' Dispatches on BaseClassName to show each command's own fields at fixed column
                ' offsets. Plain data and any other kind fall to Case Else and show only the
                ' offset.
                Select Case CurrentData.BaseClassName
                    Case "RawData"
                        Dim SumData As Data_RawData = CurrentData
                        g.DrawString("Offset: " & SumData.Offset, Me.Font, SystemBrushes.ControlDarkDark, CurrentData.Bounds.X + 156, CurrentData.Bounds.Y + 2)
                        g.DrawString("Type: " & SumData.Type, Me.Font, SystemBrushes.ControlDarkDark, CurrentData.Bounds.X + 256, CurrentData.Bounds.Y + 2)
                        If SumData.HasAttrType Then
                            g.DrawString("AttrType: " & SumData.AttrType, Me.Font, SystemBrushes.ControlDarkDark, CurrentData.Bounds.X + 356, CurrentData.Bounds.Y + 2)
                        End If
                    Case "Math"
                        Dim SumData As Data_Math = CurrentData
                        g.DrawString("Offset: " & SumData.Offset, Me.Font, SystemBrushes.ControlDarkDark, CurrentData.Bounds.X + 156, CurrentData.Bounds.Y + 2)
                        g.DrawString("Type: " & SumData.Type, Me.Font, SystemBrushes.ControlDarkDark, CurrentData.Bounds.X + 256, CurrentData.Bounds.Y + 2)
                        g.DrawString("Value: " & SumData.Value, Me.Font, SystemBrushes.ControlDarkDark, CurrentData.Bounds.X + 356, CurrentData.Bounds.Y + 2)
                        g.DrawString("DataType: " & SumData.DataType, Me.Font, SystemBrushes.ControlDarkDark, CurrentData.Bounds.X + 456, CurrentData.Bounds.Y + 2)
                    Case "Switch"
                        Dim SumData As Data_SwapRange = CurrentData
                        g.DrawString("OffsetA: " & SumData.Offset.ToString, Me.Font, SystemBrushes.ControlDarkDark, CurrentData.Bounds.X + 156, CurrentData.Bounds.Y + 2)
                        g.DrawString("OffsetB: " & SumData.EndOffset.ToString, Me.Font, SystemBrushes.ControlDarkDark, CurrentData.Bounds.X + 256, CurrentData.Bounds.Y + 2)
                    Case "SwapRange"
                        Dim SumData As Data_SwapRange = CurrentData
                        g.DrawString("Start: " & SumData.Offset.ToString, Me.Font, SystemBrushes.ControlDarkDark, CurrentData.Bounds.X + 156, CurrentData.Bounds.Y + 2)
                        g.DrawString("End: " & SumData.EndOffset.ToString, Me.Font, SystemBrushes.ControlDarkDark, CurrentData.Bounds.X + 256, CurrentData.Bounds.Y + 2)
                    Case "Replace"
                        Dim SumData As Data_Replace = CurrentData
                        g.DrawString("Offset: " & SumData.Offset, Me.Font, SystemBrushes.ControlDarkDark, CurrentData.Bounds.X + 156, CurrentData.Bounds.Y + 2)
                        g.DrawString("Replace Value: " & SumData.Value, Me.Font, SystemBrushes.ControlDarkDark, CurrentData.Bounds.X + 256, CurrentData.Bounds.Y + 2)
                        g.DrawString("New Value: " & SumData.NewValue, Me.Font, SystemBrushes.ControlDarkDark, CurrentData.Bounds.X + 400, CurrentData.Bounds.Y + 2)
                    Case Else
                        g.DrawString("Offset: " & CurrentData.Offset.ToString, Me.Font, SystemBrushes.ControlDarkDark, CurrentData.Bounds.X + 156, CurrentData.Bounds.Y + 2)
                End Select
            Else
                ' Descends into a child struct. Its own Tag is set to -1 below so its first child
                ' is read next.
                CurrentStruct = CurrentStruct.Children(CurrentStruct.Tag)
                CurrentStruct.Visible = True

                If NeedsRecalc = True Then
                    CoordsY += 28
                    ' OldParentChildIndex is stored here for ButtonClicked's first-child and
                    ' last-child checks. It is updated only when recalculating.
                    CurrentStruct.OldParentChildIndex = CurrentStruct.OldParent.Children.IndexOf(CurrentStruct)
                    CurrentStruct.ResetBounds()
                    TabSize += 1

                    ' The child struct is indented one more level and placed at the advanced
                    ' CoordsY.
                    CurrentStruct.Bounds.X = 8 * TabSize - CoordsX
                    CurrentStruct.Bounds.Y = CoordsY
                End If
                CurrentStruct.Tag = -1
            End If
        Loop

        ' Scroll ranges are recomputed only together with the layout. Content 16 pixels larger
        ' than the root's bounds that still fits inside Panel3 minus the other scrollbar needs no
        ' scrolling, so Maximum is 0.
        If NeedsRecalc = True Then
            HScrollBar1.Visible = True
            Panel1.Visible = True
            If Panel3.Width - VScrollBar1.Width > MainStruct.Bounds.Width + 16 Then
                HScrollBar1.Maximum = 0
            Else
                ' LargeChange is added because a scroll bar's highest reachable value is Maximum -
                ' LargeChange + 1. Example: width 600, panel 500, scrollbar 17 and LargeChange 10
                ' give Maximum 143, so scrolling can reach 134 pixels, one more than the 133-pixel
                ' overflow.
                HScrollBar1.Maximum = MainStruct.Bounds.Width + 16 - (Panel3.Width - VScrollBar1.Width) + HScrollBar1.LargeChange
            End If
            If Panel3.Height - HScrollBar1.Height > MainStruct.Bounds.Height + 16 Then
                VScrollBar1.Maximum = 0
            Else
                VScrollBar1.Maximum = MainStruct.Bounds.Height + 16 - (Panel3.Height - HScrollBar1.Height) + VScrollBar1.LargeChange
            End If
        End If

        ' Later paints reuse these bounds until something sets NeedsRecalc again.
        NeedsRecalc = False
    End Sub
End Class
