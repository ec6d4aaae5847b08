' Paints a status-bar style strip with a border and a bottom-right size grip, and lets that grip
' resize the window that contains it. OnPaint picks the look. With UseTheme on, it draws the
' themed status background when visual styles are active and overwrites BorderStyle with
' FixedSingle or Fixed3D to match; otherwise the stored BorderStyle is used. OnMouseMove and
' OnMouseDown test the same bottom-right corner as the drawn grip, showing a diagonal resize
' cursor and sending a size command to the top-level window.
Imports System.ComponentModel
Imports Skybound.VisualStyles
Imports HTCLib

<Designer(GetType(XPStatusPanelDesigner))> Public Class XPStatusPanel

    ''' <summary>
    ''' Read by OnPaint; while UseTheme is True each paint replaces it, so a value set through
    ''' BorderStyle only lasts with UseTheme off.
    ''' </summary>
    Private bBorderStyle As System.Windows.Forms.BorderStyle
    Private themeBase As Boolean = True

    <Category("Appearance"), Description("Border Style to use")> _
    Public Property BorderStyle() As System.Windows.Forms.BorderStyle
        Get
            Return bBorderStyle
        End Get
        Set(ByVal Value As System.Windows.Forms.BorderStyle)
            bBorderStyle = Value
            Me.Invalidate()
        End Set
    End Property

    <Category("Appearance"), Description("Border Style to use")> _
    Public Property UseTheme() As Boolean
        Get
            Return themeBase
        End Get
        Set(ByVal Value As Boolean)
            themeBase = Value
            Me.Invalidate()
        End Set
    End Property

    Public Sub New()
        MyBase.New()
        InitializeComponent()
        ' With double buffering, all painting done in WM_PAINT and user painting, OnPaint draws
        ' the whole surface itself without flicker.
        SetStyle(ControlStyles.DoubleBuffer _
          Or ControlStyles.AllPaintingInWmPaint _
          Or ControlStyles.UserPaint, True)

    End Sub

    Protected Overrides Sub OnResize(ByVal eventargs As System.EventArgs)
        MyBase.OnResize(eventargs)
        ' The border and grip positions depend on Width and Height, so every resize forces a full
        ' repaint.
        Me.Invalidate()
    End Sub

    Protected Overrides Sub OnPaint(ByVal e As System.Windows.Forms.PaintEventArgs)
        MyBase.OnPaint(e)
        ' A zero size would give rectangles with a negative width, such as Me.Width - 1 = -1, so
        ' painting is skipped.
        If Me.Width <= 0 Or Me.Height <= 0 Then Exit Sub

        Dim myrectangle As Rectangle = New Rectangle(0, 0, Me.Width - 1, Me.Height - 1)
        e.Graphics.Clear(Me.BackColor)

        ' VisualStyles
        If themeBase And ThemeInformation.VisualStylesSupported And ThemeInformation.VisualStylesEnabled Then
            ThemePaint.Draw(e.Graphics, Me, ThemeClasses.Status, 0, 1, myrectangle, myrectangle)
        End If

        If themeBase Then
            If ThemeInformation.VisualStylesSupported And ThemeInformation.VisualStylesEnabled Then
                ' This writes the field itself, so the choice outlives the paint and is what the
                ' BorderStyle getter returns.
                bBorderStyle = BorderStyle.FixedSingle
            Else
                bBorderStyle = BorderStyle.Fixed3D
            End If
        End If

        Select Case bBorderStyle
            Case BorderStyle.Fixed3D
                myrectangle = New Rectangle(1, 3, Me.Width - 2, Me.Height - 4)
                ControlPaint.DrawBorder3D(e.Graphics, myrectangle, Border3DStyle.SunkenOuter)

                ' erase the sizer (better is to use a sizegrip ???)
                myrectangle = New Rectangle(Me.Width - 15, Me.Height - 15, 16, 16)
                ' The 16x16 corner is cleared with the back colour before the grip is drawn, so
                ' the 3D border's corner does not show behind the grip.
                Using eraseBrush As New SolidBrush(Me.BackColor)
                    e.Graphics.FillRectangle(eraseBrush, myrectangle)
                End Using
                ' draw the sizer
                myrectangle = New Rectangle(Me.Width - 17, Me.Height - 16, 16, 16)
                ControlPaint.DrawSizeGrip(e.Graphics, Me.BackColor, myrectangle)

            Case BorderStyle.FixedSingle
                ' The frame stops short of the grip: with Width 200 it spans x 1 to 183, and the
                ' grip cell starts at x 183.
                myrectangle = New Rectangle(1, 3, Me.Width - 18, Me.Height - 4)
                ControlPaint.DrawBorder(e.Graphics, myrectangle, SystemColors.ControlDark, ButtonBorderStyle.Solid)

                ' draw the sizer
                myrectangle = New Rectangle(Me.Width - 17, Me.Height - 16, 16, 16)

                ' VisualStyles
                If ThemeInformation.VisualStylesSupported And ThemeInformation.VisualStylesEnabled Then
                    ThemePaint.Draw(e.Graphics, Me, ThemeClasses.Status, 3, 1, myrectangle, myrectangle)
                Else
                    ControlPaint.DrawSizeGrip(e.Graphics, Me.BackColor, myrectangle)
                End If
        End Select

    End Sub

    Protected Overrides Sub OnMouseMove(ByVal e As System.Windows.Forms.MouseEventArgs)
        MyBase.OnMouseMove(e)

        If Me.DesignMode Then Exit Sub

        ' On SizeGrip Drawing area ?
        If (e.X > Me.Width - 17) And (e.Y > Me.Height - 17) Then
            ' With Width 200 and Height 24, the cursor changes for X above 183 and Y above 7, the
            ' same corner where the grip is drawn.
            Me.Cursor = Cursors.SizeNWSE
        Else
            Me.Cursor = Cursors.Default
        End If
    End Sub

    Protected Overrides Sub OnMouseDown(ByVal e As System.Windows.Forms.MouseEventArgs)
        MyBase.OnMouseDown(e)

        If Me.DesignMode Then Exit Sub

        ' On SizeGrip Drawing area ?
        If (e.X > Me.Width - 17) And (e.Y > Me.Height - 17) Then
            ' Resize Parent Form (SC_SIZE from the bottom right corner)
            Win32API.ReleaseCapture()
            ' The capture that WinForms takes on mouse-down is released first so the system sizing
            ' can follow the mouse. The message goes to TopLevelControl, so the containing form
            ' resizes rather than this panel.
            Win32API.SendMessage(Me.TopLevelControl.Handle, Win32.WindowMessages.WM_SYSCOMMAND, &HF008, 0)
        End If

    End Sub
End Class


''' <summary>
''' ParentControlDesigner lets controls be dropped onto the panel at design time.
''' </summary>
Friend Class XPStatusPanelDesigner
    Inherits Windows.Forms.Design.ParentControlDesigner

End Class
