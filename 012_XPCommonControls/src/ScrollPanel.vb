Imports Skybound.VisualStyles

<System.ComponentModel.Designer(GetType(ScrollPanelDesigner))> Public Class ScrollPanel

    Public Sub New()
        MyBase.New()

        'This call is required by the Windows Form Designer.
        InitializeComponent()
        ' A transparent BackColor is only accepted once SupportsTransparentBackColor is set, so
        ' the style must come before the assignment below.
        SetStyle(ControlStyles.SupportsTransparentBackColor, True)
        Me.BackColor = Color.Transparent

        ' Add any initialization after the InitializeComponent() call

        Panel1.Height = ButtonHeight
        ' Panel2 matches Panel1, so the bottom strip reserves the same ButtonHeight as the top
        ' one.
        Panel2.Height = ButtonHeight

    End Sub

#Region "Private Members"

    ''' <summary>
    ''' Height of each button strip; RecalcScrollbuttons pads the content bounds by it on both ends,
    ''' and OnLoad uses it as TestControl's resting Top.
    ''' </summary>
    Public Const ButtonHeight As Integer = 12
    ''' <summary>
    ''' Height as of the previous non-design OnResize, starting at 0; OnResize compares it with the
    ''' new height to find how much the panel grew.
    ''' </summary>
    Dim OldHeight As Int32
    ''' <summary>
    ''' Set by the hover and leave handlers and read on every ScrollTimer tick; None makes the next
    ''' tick disable the timer.
    ''' </summary>
    Public ScrollDirection As ScrollDirections = ScrollDirections.None

    Public Enum ScrollDirections
        None
        Up
        Down
    End Enum
#End Region

#Region "Private Functions"

    ''' <summary>
    ''' Example: with Height 100, TestControl.Top 12 and the lowest child ending at 95, the top test
    ''' gives 12-12=0, which is not below 0, so OwnerButton1 is hidden; the bottom test gives
    ''' 95+12=107 &gt; 100, so OwnerButton2 is shown.
    ''' </summary>
    Private Sub RecalcScrollbuttons()
        ' checks if all controls fit inside container control
        Dim topleftposbase As Integer = 0
        Dim ctrlfromuserctrl As Control
        Dim topleftposcurrent As Integer = TestControl.Top

        ' Panel1 and Panel2 are skipped, so only content controls, TestControl included, set the
        ' lowest bottom edge; with no content the bound stays 0.
        For Each ctrlfromuserctrl In Me.Controls
            If (Not (ctrlfromuserctrl Is Panel1 Or ctrlfromuserctrl Is Panel2)) Then
                If ctrlfromuserctrl.Top + ctrlfromuserctrl.Height > topleftposbase Then _
                    topleftposbase = ctrlfromuserctrl.Top + ctrlfromuserctrl.Height
            End If
        Next

        ' we have now last posible y corner of controls that has to fit inside user ctrl
        ' but the size of the scrollbuttons must be compensated too

        topleftposcurrent -= ButtonHeight
        topleftposbase += ButtonHeight
        OwnerButton1.Visible = topleftposcurrent < 0
        OwnerButton2.Visible = topleftposbase > Me.Height

    End Sub

#End Region

#Region "Public Overridden Procedures"

    Protected Overrides Sub OnResize(ByVal e As System.EventArgs)
        MyBase.OnResize(e)
        If Not Me.DesignMode Then
            ' add height to the controls wich already have the position after the OnVisibleChange
            Dim deltaheight As Integer = 0
            Dim ctrlfromuserctrl As Control
            ' Content is only pulled down when it is already scrolled (OwnerButton1 showing) and
            ' the panel grew. The shift is the growth, capped so TestControl stops at Panel1's
            ' bottom: OldHeight 100, new height 130, TestControl.Top -5 and Panel1.Height 12 give
            ' -5+30=25 > 12, so deltaheight is 12-(-5)=17 and TestControl lands at 12.
            If OwnerButton1.Visible AndAlso OldHeight < Me.Height Then
                If (Me.TestControl.Top + (Me.Height - OldHeight)) > Me.Panel1.Height Then
                    deltaheight = Me.Panel1.Height - Me.TestControl.Top
                Else
                    deltaheight = Me.Height - OldHeight
                End If
                ' => Some controls already added before this procedure

                For Each ctrlfromuserctrl In Me.Controls
                    If (Not (ctrlfromuserctrl Is Panel1 Or ctrlfromuserctrl Is Panel2)) Then
                        ctrlfromuserctrl.Top = ctrlfromuserctrl.Top + deltaheight
                    End If
                Next

            End If
            RecalcScrollbuttons()
            ' Recorded after the recalculation so the next resize measures its growth from this
            ' height; in design mode it is not updated.
            OldHeight = Me.Height
        End If
        Me.Invalidate()

    End Sub

#End Region

#Region "Event Handeling"

    ''' <summary>
    ''' The hover only starts the timer; scrolling then goes on every tick until a MouseLeave resets
    ''' ScrollDirection.
    ''' </summary>
    Private Sub OwnerButton1_MouseHover(ByVal sender As Object, ByVal e As System.EventArgs) Handles OwnerButton1.MouseHover
        ScrollDirection = ScrollDirections.Up
        ScrollTimer.Enabled = True

    End Sub

    Private Sub OwnerButton2_MouseHover(ByVal sender As Object, ByVal e As System.EventArgs) Handles OwnerButton2.MouseHover
        ScrollDirection = ScrollDirections.Down
        ScrollTimer.Enabled = True

    End Sub

    ''' <summary>
    ''' Down moves content up 4 pixels to reveal what lies below, and Up moves it down 4; after each
    ''' step the button visibility is recomputed from the new positions.
    ''' </summary>
    Private Sub ScrollTimer_Tick(ByVal sender As Object, ByVal e As System.EventArgs) Handles ScrollTimer.Tick
        Dim ctrlfromuserctrl As Control
        Dim ctrlToShift As Control
        Select Case ScrollDirection
            Case ScrollDirections.Down
                ' Adjust all control topposition with -4
                For Each ctrlfromuserctrl In Me.Controls
                    If Not (ctrlfromuserctrl Is Panel1 Or ctrlfromuserctrl Is Panel2) Then
                        ctrlToShift = ctrlfromuserctrl
                        ctrlToShift.Top -= 4
                    End If
                Next

                RecalcScrollbuttons()
            Case ScrollDirections.Up
                ' Adjust all control topposition with 4
                For Each ctrlfromuserctrl In Me.Controls
                    If Not (ctrlfromuserctrl Is Panel1 Or ctrlfromuserctrl Is Panel2) Then
                        ctrlToShift = ctrlfromuserctrl
                        ctrlToShift.Top += 4
                    End If
                Next

                RecalcScrollbuttons()
            Case Else
                ' None is reached after a MouseLeave, so the timer stops one tick after the mouse
                ' leaves a button.
                ScrollTimer.Enabled = False
        End Select


    End Sub

    Private Sub OwnerButton2_MouseLeave(ByVal sender As Object, ByVal e As System.EventArgs) Handles OwnerButton2.MouseLeave
        ScrollDirection = ScrollDirections.None

    End Sub

    Private Sub OwnerButton1_MouseLeave(ByVal sender As Object, ByVal e As System.EventArgs) Handles OwnerButton1.MouseLeave
        ScrollDirection = ScrollDirections.None

    End Sub

    Private Sub OwnerButton1_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles OwnerButton1.Click

    End Sub

    Protected Overrides Sub OnLoad(ByVal e As System.EventArgs)
        MyBase.OnLoad(e)
        ' This is the unscrolled position: 12-ButtonHeight is 0, which RecalcScrollbuttons reads
        ' as OwnerButton1 hidden.
        TestControl.Top = ButtonHeight

    End Sub

    Protected Overrides Sub OnVisibleChanged(ByVal e As System.EventArgs)
        MyBase.OnVisibleChanged(e)
        Dim ctrlfromuserctrl As Control
        ' On becoming visible every content control moves by Panel1.Height minus TestControl.Top,
        ' which puts TestControl back at the top strip's bottom; for example, Top -30 with
        ' Panel1.Height 12 gives a shift of 42.
        If Me.Visible Then
            'visible = true
            ' select control with lowest y => test control
            Dim deltaheight As Int32 = 0 - TestControl.Top + (Panel1.Height)
            ' render controls more down

            For Each ctrlfromuserctrl In Me.Controls
                If Not (ctrlfromuserctrl Is Panel1 Or ctrlfromuserctrl Is Panel2) Then
                    ctrlfromuserctrl.Top = ctrlfromuserctrl.Top + deltaheight
                End If
            Next

        End If
        RecalcScrollbuttons()

    End Sub

    ''' <summary>
    ''' Controls.Add raises OnControlAdded again, and the IndexOf checks keep that nested call from
    ''' adding the same control twice. The panels go to the front so they cover content scrolled
    ''' under them, and TestControl goes to the back.
    ''' </summary>
    Protected Overrides Sub OnControlAdded(ByVal e As System.Windows.Forms.ControlEventArgs)
        MyBase.OnControlAdded(e)
        ' inside conaineer control?
        If Me.Controls.IndexOf(Panel1) = -1 Then
            Controls.Add(Panel1)
            Panel1.BringToFront()
        End If
        If Me.Controls.IndexOf(Panel2) = -1 Then
            Controls.Add(Panel2)
            Panel2.BringToFront()
        End If
        If Me.Controls.IndexOf(TestControl) = -1 Then
            Controls.Add(TestControl)
            TestControl.SendToBack()
        End If
        RecalcScrollbuttons()

    End Sub

#End Region

End Class

Friend Class ScrollPanelDesigner
    Inherits System.Windows.Forms.Design.ParentControlDesigner

    Public Overrides Sub Initialize(ByVal component As System.ComponentModel.IComponent)
        MyBase.Initialize(component)

        ' clear the controls in the container for executing design in design mode
        ' it really should be none but you can nest containers inside
        Control.Controls.Clear()

    End Sub

    Protected Overrides Sub OnPaintAdornments(ByVal pe As System.Windows.Forms.PaintEventArgs)
        MyBase.OnPaintAdornments(pe)
        Dim height As Int32
        Dim imgScrollbutton As Image
        Dim rm As New Resources.ResourceManager(Control.GetType())
        height = CType(Control, ScrollPanel).OwnerButton1.Height

        ' workaround for scroll button rendering
        pe.Graphics.FillRectangle(SystemBrushes.Control, 1, 1, Control.Width - 2, height - 2)
        pe.Graphics.FillRectangle(SystemBrushes.Control, 1, Control.Height - height - 1, Control.Width - 2, 14)
        imgScrollbutton = CType(rm.GetObject("OwnerButton1.Image"), Image)

        ' draw imagebuttons and a line under the top scrollbutton to indicate the scrollbutton
        pe.Graphics.DrawImage(imgScrollbutton, New RectangleF((Control.Width - imgScrollbutton.Width) / 2, (height - imgScrollbutton.Height) / 2, imgScrollbutton.Width - 1, imgScrollbutton.Height - 1))
        ' Each image from GetObject is disposed right after drawing, so a fresh one is loaded on
        ' every paint.
        imgScrollbutton.Dispose()
        pe.Graphics.DrawLine(SystemPens.ControlDark, 0, height - 1, Control.Width - 1, height - 1)

        ' and a line over the bottom scrollbutton
        imgScrollbutton = CType(rm.GetObject("OwnerButton2.Image"), Image)
        ' Same centring as the top image, offset by Control.Height - height so it lands in the
        ' bottom strip.
        pe.Graphics.DrawImage(imgScrollbutton, New RectangleF((Control.Width - imgScrollbutton.Width) / 2, (height - imgScrollbutton.Height) / 2 + (Control.Height - height), imgScrollbutton.Width - 1, imgScrollbutton.Height - 1))
        imgScrollbutton.Dispose()
        pe.Graphics.DrawLine(SystemPens.ControlDark, 0, Control.Height - height, Control.Width - 1, Control.Height - height)

        ControlPaint.DrawBorder(pe.Graphics, New Rectangle(0, 0, Control.Width, Control.Height), SystemColors.ControlDark, ButtonBorderStyle.Dashed)

    End Sub

End Class
