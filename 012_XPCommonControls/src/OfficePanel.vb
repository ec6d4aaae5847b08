' Panel that paints its own title strip and body in the style of whatever renderer
' SandBarSupport.Renderer holds at paint time. OnPaint first draws the frame through
' DrawPanelOverlay and then writes Title at (8, 2) on top of it. OnPaintBackground is left empty,
' so no background is erased before that. The layout is a fixed 20-pixel header above a body that
' fills the rest of the height. Setting Title invalidates the control so the new text appears on
' the next paint.
Imports System.ComponentModel
Public Class OfficePanel

    Private strTitle As String

    Public Sub New()
        MyBase.New()

        'This call is required by the Windows Form Designer.
        InitializeComponent()

        'Add any initialization after the InitializeComponent() call
    End Sub

    <Browsable(True), _
    DefaultValue(GetType(String), "Title"), _
    Description("title displayed on control"), Category("Appearance")> Public Property Title() As String
        Get
            Title = strTitle
        End Get
        Set(ByVal Value As String)
            strTitle = Value
            ' The text is drawn only in OnPaint, so without this invalidate a new title would not
            ' show until something else forced a repaint.
            Me.Invalidate()
        End Set
    End Property

    ''' <summary>
    ''' Empty on purpose: the background is never erased, which leaves covering the whole client
    ''' area to DrawPanelOverlay.
    ''' </summary>
    Protected Overrides Sub OnPaintBackground(ByVal pevent As System.Windows.Forms.PaintEventArgs)
    End Sub

    Public Sub DrawPanelOverlay(ByVal g As Graphics)
        Dim renderer As TD.SandBar.OfficeRendererBase = SandBarSupport.Renderer

        If TypeOf renderer Is TD.SandBar.Office2003Renderer Then
            ' This is the bottom 60-pixel band, with a gradient running from
            ' ContainerBarBackgroundColor1 at the top to BackgroundGradientColor1. For example,
            ' with Height 200 it spans y 140 to 200.
            Dim bgRect As New Rectangle(0, Me.Height - 60, Me.Width, 60)
            Dim bgBrush As New System.Drawing.Drawing2D.LinearGradientBrush(bgRect, CType(renderer, TD.SandBar.Office2003Renderer).ContainerBarBackgroundColor1, CType(renderer, TD.SandBar.Office2003Renderer).BackgroundGradientColor1, System.Drawing.Drawing2D.LinearGradientMode.Vertical)
            g.FillRectangle(bgBrush, bgRect)
            bgBrush.Dispose()

            ' This solid body fill runs from y 20 with height Height - 79. With Height 200 that
            ' covers rows 20 to 140, so it overlaps the first row of the bottom gradient by one
            ' pixel.
            Dim m As New Rectangle(0, 20, Me.Width, Me.Height - 79)
            Dim mBrush As New Drawing.SolidBrush(CType(renderer, TD.SandBar.Office2003Renderer).ContainerBarBackgroundColor1)

            g.FillRectangle(mBrush, m)
            mBrush.Dispose()

            ' A one-pixel white outline around the body. With Height 200 the height is 179, so the
            ' bottom edge lands on row 199, the last visible row.
            Dim tr As New Rectangle(0, 20, Me.Width, Me.Height - 21)
            g.DrawRectangle(Pens.White, tr)

            Dim trr As New RectangleF(0, 0, Me.Width, 20)
            ' The 20-pixel header strip gets a diagonal gradient between the renderer's
            ' BackgroundGradientColor2 and ContainerBarBackgroundColor2.
            Dim trBrush As New System.Drawing.Drawing2D.LinearGradientBrush(trr, CType(renderer, TD.SandBar.Office2003Renderer).BackgroundGradientColor2, CType(renderer, TD.SandBar.Office2003Renderer).ContainerBarBackgroundColor2, System.Drawing.Drawing2D.LinearGradientMode.ForwardDiagonal)
            g.FillRectangle(trBrush, trr)
            trBrush.Dispose()


        Else
            ' This branch assumes any renderer that is not an Office2003Renderer is an
            ' Office2002Renderer; the CType casts below throw InvalidCastException for any other
            ' type. The header outline and the body outline share row 20.
            Dim tr As New Rectangle(0, 0, Me.Width, 20)
            g.DrawRectangle(SystemPens.ControlDark, tr)

            tr = New Rectangle(0, 20, Me.Width, Me.Height - 21)
            g.DrawRectangle(SystemPens.ControlDark, tr)

            ' These fills are inset by one pixel so the ControlDark outlines stay visible. The
            ' header fill covers rows 1 to 19 and the body fill covers rows 21 to Height - 2.
            tr = New Rectangle(1, 1, Me.Width - 1, 19)
            Using bBrush As New SolidBrush(CType(renderer, TD.SandBar.Office2002Renderer).BackgroundColor)
                g.FillRectangle(bBrush, tr)
            End Using

            tr = New Rectangle(1, 21, Me.Width - 1, (Me.Height) - 22)
            Using mbBrush As New SolidBrush(CType(renderer, TD.SandBar.Office2002Renderer).MenuBackgroundColor)
                g.FillRectangle(mbBrush, tr)
            End Using

        End If
    End Sub

    ''' <summary>
    ''' The order matters: the overlay paints the whole area first and the title text is drawn over
    ''' it, inside the header strip.
    ''' </summary>
    Protected Overrides Sub OnPaint(ByVal e As PaintEventArgs)
        DrawPanelOverlay(e.Graphics)

        Dim tBrush As New SolidBrush(ForeColor)

        e.Graphics.DrawString(Title, Font, tBrush, 8, 2)
        tBrush.Dispose()

    End Sub

    ''' <summary>
    ''' Builds a closed path from four quarter arcs, taken clockwise from the top-left corner;
    ''' GraphicsPath joins each arc to the next with a straight line, which forms the sides. A
    ''' radius of zero or less gives a plain rectangle, and a radius of at least half the shorter
    ''' side gives a capsule.
    ''' </summary>
    Private Function GetRoundedRect(ByVal baseRect As RectangleF, ByVal radius As Single) As Drawing2D.GraphicsPath

        ' if corner radius is less than or equal to zero, 
        ' return the original rectangle 
        If radius <= 0.0F Then
            Dim mPath As New Drawing2D.GraphicsPath()
            mPath.AddRectangle(baseRect)
            mPath.CloseFigure()
            Return mPath
        End If

        ' if the corner radius is greater than or equal to 
        ' half the width, or height (whichever is shorter) 
        ' then return a capsule instead of a lozenge 
        If radius >= (Math.Min(baseRect.Width, baseRect.Height)) / 2.0 Then
            ' For example, a 100x40 rectangle with radius 20 gives 20 >= 40 / 2, so it becomes a
            ' capsule.
            Return GetCapsule(baseRect)
        End If

        ' create the arc for the rectangle sides and declare 
        ' a graphics path object for the drawing 
        Dim diameter As Single = radius * 2.0F
        ' With a 100x40 rectangle at the origin and radius 10, the diameter is 20, so the arc
        ' boxes sit at (0,0), (80,0), (80,20) and (0,20).
        Dim sizeF As New SizeF(diameter, diameter)
        Dim arc As New RectangleF(baseRect.Location, sizeF)
        Dim path As New Drawing2D.GraphicsPath

        ' top left arc 
        path.AddArc(arc, 180, 90)

        ' top right arc 
        arc.X = baseRect.Right - diameter
        path.AddArc(arc, 270, 90)

        ' bottom right arc 
        arc.Y = baseRect.Bottom - diameter
        path.AddArc(arc, 0, 90)

        ' bottom left arc
        arc.X = baseRect.Left
        path.AddArc(arc, 90, 90)
        path.CloseFigure()
        Return path

    End Function

    ''' <summary>
    ''' Builds a pill shape from two 180-degree arcs whose diameter is the shorter side. A wider
    ''' rectangle gets rounded left and right ends, a taller one gets rounded top and bottom ends,
    ''' and a square becomes a circle.
    ''' </summary>
    Private Function GetCapsule(ByVal baseRect As RectangleF) As Drawing2D.GraphicsPath
        Dim diameter As Single
        Dim arc As RectangleF
        Dim path As Drawing2D.GraphicsPath = New Drawing2D.GraphicsPath
        Try
            Dim sizeF As SizeF
            If baseRect.Width > baseRect.Height Then
                ' return horizontal capsule 
                diameter = baseRect.Height
                sizeF = New SizeF(diameter, diameter)
                arc = New RectangleF(baseRect.Location, sizeF)
                ' For a 100x40 rectangle at the origin, the diameter is 40; the left arc box
                ' starts at x 0 and the right one at x 60.
                path.AddArc(arc, 90, 180)
                arc.X = baseRect.Right - diameter
                path.AddArc(arc, 270, 180)
            ElseIf baseRect.Width < baseRect.Height Then
                ' return vertical capsule 
                diameter = baseRect.Width
                sizeF = New SizeF(diameter, diameter)
                arc = New RectangleF(baseRect.Location, sizeF)
                path.AddArc(arc, 180, 180)
                arc.Y = baseRect.Bottom - diameter
                path.AddArc(arc, 0, 180)
            Else
                ' return circle 
                path.AddEllipse(baseRect)
            End If
        Catch ex As Exception
            ' If building the arcs throws, the partly built path gets an ellipse over the whole
            ' rectangle, and the Finally block still closes the figure.
            path.AddEllipse(baseRect)
        Finally
            path.CloseFigure()
        End Try
        Return path

    End Function
End Class
