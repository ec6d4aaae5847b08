' Main turns on the Skybound visual styles and then runs ExampleForm. ExampleForm's constructor
' builds every control and keeps only the editor and the status label as fields. The Button helper
' makes each OwnerButton and wires a click handler when one is given. The Open and Save buttons
' call OpenScript and SaveScript, which work through the editor and then rewrite the status text
' from its Filename.
Imports XPCommonControls
Imports QUAVEFEN
Imports QUAVEFEN.SandBar

' Example for the control libraries 012 XPCommonControls and 017 QUAVEFEN: one window hosting their
' controls. A task pane with two pages on the left, the conversion script editor (StructDraw) on the
' right, started with sample.xml from beside the exe, and a status strip with a size grip below.
Public Module Program

    ''' <summary>
    ''' Visual styles are turned on before ExampleForm is constructed, so the call comes ahead of
    ''' any control the example creates.
    ''' </summary>
    <STAThread()> Public Sub Main()
        Skybound.VisualStyles.VisualStyleProvider.EnableVisualStyles()
        Application.Run(New ExampleForm)
    End Sub

End Module

Public Class ExampleForm
    Inherits Form

    ''' <summary>
    ''' Used by the constructor, OpenScript and OpenScript's sibling SaveScript; Status shows
    ''' Editor.Filename after each of them.
    ''' </summary>
    Private Editor As New StructDraw
    Private Status As New Label

    Public Sub New()
        Text = "Control libraries example"
        ClientSize = New Size(1000, 620)

        Dim pane As New TaskPane
        pane.Dock = DockStyle.Left
        pane.Width = 250
        pane.BackwardButtonText = "Back"
        pane.ForwardButtonText = "Forward"
        pane.HomeButtonText = "Home"
        Dim pages As New TaskPaneClientPanel
        pane.Controls.Add(pages)
        pages.TaskPages.Add(ControlsPage())
        pages.TaskPages.Add(ListsPage())

        Editor.Dock = DockStyle.Fill
        ' Header makes one solid strip per state: the first three are for the main structure
        ' (normal, highlight, down), the next three for other structures.
        Editor.MainStructureImage = Header(Color.Navy)
        Editor.MainStructureImageHighlight = Header(Color.RoyalBlue)
        Editor.MainStructureImageDown = Header(Color.MidnightBlue)
        Editor.StructureImage = Header(Color.SeaGreen)
        Editor.StructureImageHighlight = Header(Color.MediumSeaGreen)
        Editor.StructureImageDown = Header(Color.DarkGreen)
        Editor.AddCommandImage = Plus()
        Editor.LoadScript(IO.Path.Combine(Application.StartupPath, "sample.xml"))

        Dim bar As New Panel
        bar.Dock = DockStyle.Top
        bar.Height = 30
        ' Each button is 100 pixels wide, so the first spans x 4 to 104 and the second starts 8
        ' pixels later, at 112.
        bar.Controls.Add(Button("Open script...", 4, AddressOf OpenScript))
        bar.Controls.Add(Button("Save script", 112, AddressOf SaveScript))

        Dim grip As New XPStatusPanel
        grip.Dock = DockStyle.Bottom
        grip.Height = 22
        Status.SetBounds(4, 4, 600, 16)
        Status.Text = "Script: " & Editor.Filename
        grip.Controls.Add(Status)

        ' Windows Forms docks the last-added control first. The status strip takes the whole
        ' bottom, the pane the left of what remains, and the bar the top of the rest. The Fill
        ' editor gets the remainder, so the bar sits over the editor only.
        Controls.Add(Editor)
        Controls.Add(bar)
        Controls.Add(pane)
        Controls.Add(grip)
    End Sub

    ''' <summary>OfficePanel with an OwnerButton that toggles Pressed, an XPTextBox and a button that
    ''' shows the PopupForm.</summary>
    Private Function ControlsPage() As TaskPage
        Dim page As New TaskPage
        page.Text = "Controls"
        Dim office As New OfficePanel
        office.Title = "Office panel"
        office.SetBounds(8, 8, 220, 170)
        ' No handler is passed because the lambda below needs toggle itself; Top then moves it
        ' from the helper's 3 to 32.
        Dim toggle As OwnerButton = Button("Pressed: off", 10, Nothing)
        toggle.Top = 32
        AddHandler toggle.Click, Sub()
                                     toggle.Pressed = Not toggle.Pressed
                                     toggle.Text = "Pressed: " & If(toggle.Pressed, "on", "off")
                                 End Sub
        Dim box As New XPTextBox
        box.SetBounds(10, 72, 190, 20)
        box.Text = "XPTextBox"
        office.Controls.Add(toggle)
        office.Controls.Add(box)
        ' A new popup each time, as 006 shows its own: closing one disposes it.
        office.Controls.Add(Button("Show popup", 10, Sub()
                                                         Dim popup As New PopupForm
                                                         popup.ActivateForm = Me
                                                         popup.ShowAtBottom()
                                                     End Sub))
        ' Index 2 is the popup button, added after toggle (0) and box (1). Moving it from 3 to 108
        ' puts it below the text box, which ends at 92.
        office.Controls(2).Top = 108
        page.Controls.Add(office)
        Return page
    End Function

    ''' <summary>ToolTipListBox (a tooltip shows an item wider than the box) and a ScrollPanel whose
    ''' strips scroll its labels while the pointer rests on them.</summary>
    Private Function ListsPage() As TaskPage
        Dim page As New TaskPage
        page.Text = "Lists"
        Dim list As New ToolTipListBox
        list.SetBounds(8, 8, 220, 100)
        list.Items.AddRange(New Object() {"short item", "an item far too long to fit in the list box, shown as a tooltip", "another short item"})
        Dim scroll As New ScrollPanel
        scroll.SetBounds(8, 120, 220, 150)
        For i As Integer = 1 To 10
            Dim label As New Label
            ' Label tops run 16, 40, ... 232, so the tenth label ends at 252, past the panel's
            ' 150-pixel height.
            label.SetBounds(8, 16 + (i - 1) * 24, 180, 20)
            label.Text = "ScrollPanel label " & i
            scroll.Controls.Add(label)
        Next
        page.Controls.Add(list)
        page.Controls.Add(scroll)
        Return page
    End Function

    ''' <summary>
    ''' Top is fixed at 3, so a 24-high button fits inside the 30-high bar. When click is Nothing,
    ''' no handler is attached.
    ''' </summary>
    Private Function Button(ByVal text As String, ByVal left As Integer, ByVal click As EventHandler) As OwnerButton
        Dim b As New OwnerButton
        b.SetBounds(left, 3, 100, 24)
        b.Text = text
        b.DrawBorder = True
        If click IsNot Nothing Then AddHandler b.Click, click
        Return b
    End Function

    Private Sub OpenScript(ByVal sender As Object, ByVal e As EventArgs)
        Using dialog As New OpenFileDialog
            dialog.Filter = "Conversion scripts (*.xml)|*.xml"
            ' On Cancel the editor and the status text stay as they were; Using disposes the
            ' dialog either way.
            If dialog.ShowDialog(Me) = DialogResult.OK Then
                Editor.LoadScript(dialog.FileName)
                Status.Text = "Script: " & Editor.Filename
            End If
        End Using
    End Sub

    Private Sub SaveScript(ByVal sender As Object, ByVal e As EventArgs)
        Editor.SaveFile("", True)
        Status.Text = "Saved " & Editor.Filename
    End Sub

    ''' <summary>A 60 x 20 structure header strip (left edge, fill, right edge).</summary>
    Private Shared Function Header(ByVal c As Color) As Bitmap
        Dim b As New Bitmap(60, 20)
        Using g As Graphics = Graphics.FromImage(b)
            g.Clear(c)
        End Using
        Return b
    End Function

    Private Shared Function Plus() As Bitmap
        ' Two 3-pixel white bars cross: the vertical one covers x 7-9, y 2-13, and the horizontal
        ' one x 2-13, y 7-9. The rest of the new bitmap stays transparent.
        Dim b As New Bitmap(16, 16)
        Using g As Graphics = Graphics.FromImage(b)
            g.FillRectangle(Brushes.White, 7, 2, 3, 12)
            g.FillRectangle(Brushes.White, 2, 7, 12, 3)
        End Using
        Return b
    End Function

End Class
