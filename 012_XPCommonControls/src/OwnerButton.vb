' Draws a flat button entirely in OnPaint, choosing one of four looks (disabled, normal, hot,
' pushed) from the enabled flag, the left mouse button, the cursor position and mouse capture.
' There are two painting paths. When UsesSandbar is set, an OfficeRendererBase draws the face and
' image, and it is taken from the shared SandBarSupport renderer unless CustomRenderer is set.
' Otherwise the button builds each look itself from HighlightColor, BorderColor and per-pixel
' image copies. The Pressed property holds the pushed look on, a mouse leave forces the next paint
' to the normal look, and every appearance setter invalidates so changes show on the next paint.
Option Strict On

Imports System.Drawing.Drawing2D
Imports TD.SandBar

''' <summary>
''' The designer attribute attaches OwnerButtonDesigner, which repaints the control as the mouse
''' crosses it on the design surface.
''' </summary>
<System.ComponentModel.Designer(GetType(OwnerButtonDesigner))> _
Public Class OwnerButton
    Inherits Button

#Region " fields "
    Private IsDown As Boolean = False

    ''' <summary>
    ''' Off by default; when on, the normal look is outlined in both paths, and in the custom path
    ''' the disabled look is outlined at half alpha.
    ''' </summary>
    Private bDrawBorder As Boolean = False
    ''' <summary>
    ''' When on and the control has focus, the custom path's normal look gets an extra inner outline
    ''' or a faint dark wash.
    ''' </summary>
    Private bFocusButton As Boolean = True

    Private mBorderColor As Color = SystemColors.ControlDark
    Private mHighlightColor As Color = SystemColors.Highlight

    ''' <summary>
    ''' Set by OnMouseLeave and cleared by the next OnPaint, which it forces to the normal look
    ''' once.
    ''' </summary>
    Private bClicked As Boolean = False

    ''' <summary>
    ''' Lets a held press show the hot look instead of the pushed one, because the hot case is
    ''' tested before the pushed case.
    ''' </summary>
    Private bHiWhenPress As Boolean = False

    ''' <summary>
    ''' Starts as an Office 2003 renderer; OnPaint overwrites it with the shared SandBarSupport
    ''' renderer when UsesSandbar is on and CustomRenderer is off.
    ''' </summary>
    Private sbRenderer As OfficeRendererBase = New Office2003Renderer
    Private bUseSandbar As Boolean = False
    Private bCustomRenderer As Boolean = False
    ''' <summary>
    ''' Holds the pushed look regardless of mouse state; only the disabled look takes priority over
    ''' it.
    ''' </summary>
    Private bPressed As Boolean = False

#End Region

#Region " properties "
    <System.ComponentModel.DefaultValue(GetType(OfficeRendererBase), "Office 2003"), System.ComponentModel.Description("renderer to use for control's appearence"), _
    System.ComponentModel.Browsable(True), System.ComponentModel.Category("Appearance")> _
    Public Property Renderer() As OfficeRendererBase
        Get
            Return sbRenderer
        End Get
        Set(ByVal Value As OfficeRendererBase)
            sbRenderer = Value
            Invalidate()
        End Set
    End Property

    ''' <summary>
    ''' When True, OnPaint keeps this control's renderer instead of swapping in the shared one, and
    ''' the sandbar normal outline uses BorderColor rather than SandBarSupport.ButtonBorderColor.
    ''' </summary>
    <System.ComponentModel.DefaultValue(GetType(Boolean), "False"), System.ComponentModel.Description("custom renderer?"), _
    System.ComponentModel.Browsable(True), System.ComponentModel.Category("Appearance")> _
    Public Property CustomRenderer() As Boolean
        Get
            Return bCustomRenderer
        End Get
        Set(ByVal Value As Boolean)
            bCustomRenderer = Value
            Invalidate()
        End Set
    End Property

    ''' <summary>
    ''' When True, OnPaint hands face, highlight and image drawing to Renderer; HighlightColor and
    ''' FocusButton then have no effect.
    ''' </summary>
    <System.ComponentModel.DefaultValue(GetType(Boolean), "False"), System.ComponentModel.Description("uses sandbar?"), _
    System.ComponentModel.Browsable(True), System.ComponentModel.Category("Appearance")> _
    Public Property UsesSandbar() As Boolean
        Get
            Return bUseSandbar
        End Get
        Set(ByVal Value As Boolean)
            bUseSandbar = Value
            Invalidate()
        End Set
    End Property


    <System.ComponentModel.DefaultValue(GetType(Boolean), "False"), System.ComponentModel.Description("control still appears highlighted when pressed?"), _
    System.ComponentModel.Browsable(True), System.ComponentModel.Category("Appearance")> _
    Public Property HighlightWhenPressed() As Boolean
        Get
            Return bHiWhenPress
        End Get
        Set(ByVal Value As Boolean)
            bHiWhenPress = Value
            Invalidate()
        End Set
    End Property

    <System.ComponentModel.DefaultValue(GetType(Boolean), "False"), System.ComponentModel.Description("draw a border around the control when in a normal button state?"), _
    System.ComponentModel.Browsable(True), System.ComponentModel.Category("Appearance")> _
    Public Property DrawBorder() As Boolean
        Get
            Return bDrawBorder
        End Get
        Set(ByVal Value As Boolean)
            bDrawBorder = Value
            Invalidate()
        End Set
    End Property

    <System.ComponentModel.DefaultValue(GetType(Color), "ControlDark"), System.ComponentModel.Description("the color of the border"), _
    System.ComponentModel.Browsable(True), System.ComponentModel.Category("Appearance")> _
    Public Property BorderColor() As Color
        Get
            Return mBorderColor
        End Get
        Set(ByVal Value As Color)
            mBorderColor = Value
            Invalidate()
        End Set
    End Property

    ''' <summary>
    ''' Used only by the custom path: blended at alpha 77 for the hot look and 127 for the pushed
    ''' look, and drawn at full strength as their outline.
    ''' </summary>
    <System.ComponentModel.DefaultValue(GetType(Color), "Highlight"), System.ComponentModel.Description("the color to blend when highlighted"), _
    System.ComponentModel.Browsable(True), System.ComponentModel.Category("Appearance")> _
    Public Property HighlightColor() As Color
        Get
            Return mHighlightColor
        End Get
        Set(ByVal Value As Color)
            mHighlightColor = Value
            Invalidate()
        End Set
    End Property

    <System.ComponentModel.DefaultValue(GetType(Boolean), "True"), System.ComponentModel.Description("shows control darker or use a thicker border (if border is on) when focused"), _
    System.ComponentModel.Browsable(True), System.ComponentModel.Category("Appearance")> _
    Public Property FocusButton() As Boolean
        Get
            Return bFocusButton
        End Get
        Set(ByVal Value As Boolean)
            bFocusButton = Value
            Invalidate()
        End Set
    End Property


    ''' <summary>
    ''' Setting True makes every enabled paint take the pushed branch until it is set back to False.
    ''' </summary>
    Public Property Pressed() As Boolean
        Get
            Return Me.bPressed
        End Get
        Set(ByVal Value As Boolean)
            Me.bPressed = Value
            Invalidate()
        End Set
    End Property
#End Region

    Public Sub New()
        MyBase.New()
        ' Flat style together with the styles below leaves all drawing to OnPaint.
        MyBase.FlatStyle = System.Windows.Forms.FlatStyle.Flat


        ' UserPaint routes painting to OnPaint, AllPaintingInWmPaint skips the separate erase step
        ' so OnPaint paints the background itself, and DoubleBuffer draws off screen so the
        ' layered fills don't flicker.
        MyBase.SetStyle(ControlStyles.DoubleBuffer, True)
        MyBase.SetStyle(ControlStyles.UserPaint, True)
        MyBase.SetStyle(ControlStyles.AllPaintingInWmPaint, True)


    End Sub

    ''' <summary>
    ''' Visual states computed at the start of each paint; they are only compared inside OnPaint.
    ''' </summary>
    Enum BtnState
        Disabled = 0
        Normal = 1
        Hot = 2
        Pushed = 3
    End Enum

    ''' <summary>
    ''' Marks the leave so the following paint draws the normal look even if the hover or capture
    ''' tests would still report otherwise.
    ''' </summary>
    Protected Overrides Sub OnMouseLeave(ByVal e As System.EventArgs)
        bClicked = True
        MyBase.OnMouseLeave(e)
    End Sub

    Protected Overrides Sub OnPaint(ByVal e As System.Windows.Forms.PaintEventArgs)
        ' True when the left button is up; the cursor position alone then decides between hot and
        ' normal.
        Dim bHot As Boolean = (MouseButtons And MouseButtons.Left) = 0
        ' Bounds is in parent coordinates, so the cursor is converted to the parent's client space
        ' before the hit test.
        Dim bIn As Boolean = Me.Bounds.Contains(Me.Parent.PointToClient(Control.MousePosition))
        Dim state As BtnState

        ' A. Determine visual state
        If Not Me.Enabled Then
            state = BtnState.Disabled
        ElseIf bHot Then
            If (bIn) Then
                state = BtnState.Hot
            Else
                state = BtnState.Normal
            End If
        ElseIf bIn Then
            ' With the left button down over the control, only a held capture (the press began on
            ' this button) gives the pushed look; a drag that entered from elsewhere stays normal.
            If (Me.Capture) Then
                state = BtnState.Pushed
            Else
                state = BtnState.Normal
            End If
        ElseIf Me.Capture Then
            ' Left button down with the cursor outside but capture still held: the press began
            ' here and was dragged off, so the button shows hot rather than pushed.
            state = BtnState.Hot
        Else
            state = BtnState.Normal
        End If

        ' One-shot override from OnMouseLeave, consumed here.
        If bClicked Then
            state = BtnState.Normal
            bClicked = False
        End If


        Dim myBrush As New SolidBrush(Me.BackColor)

        ' A transparent BackColor lets the base class paint the parent's background; any other
        ' colour fills the client area directly.
        If Me.BackColor.ToArgb = Color.Transparent.ToArgb() Then
            MyBase.OnPaintBackground(e)
        Else
            e.Graphics.Clear(Me.BackColor)
        End If

        ' One pixel smaller than the control because DrawRectangle covers Width+1 by Height+1
        ' pixels; e.g. a 75x23 button gets a 0,0,74,22 outline that ends on its last pixel column
        ' and row.
        Dim myRect As Rectangle = New Rectangle(0, 0, Me.Width - 1, Me.Height - 1)
        ' The text area sits one pixel inside the outline on every side.
        Dim myTextRect As RectangleF = New RectangleF(1, 1, Me.Width - 3, Me.Height - 3)


        Dim myStringFormat As New StringFormat()
        ' Maps the nine ContentAlignment values to horizontal (Alignment) and vertical
        ' (LineAlignment) StringFormat settings.
        Select Case Me.TextAlign
            Case ContentAlignment.BottomLeft
                myStringFormat.Alignment = StringAlignment.Near
                myStringFormat.LineAlignment = StringAlignment.Far
            Case ContentAlignment.BottomCenter
                myStringFormat.Alignment = StringAlignment.Center
                myStringFormat.LineAlignment = StringAlignment.Far
            Case ContentAlignment.BottomRight
                myStringFormat.Alignment = StringAlignment.Far
                myStringFormat.LineAlignment = StringAlignment.Far
            Case ContentAlignment.MiddleLeft
                myStringFormat.Alignment = StringAlignment.Near
                myStringFormat.LineAlignment = StringAlignment.Center
            Case ContentAlignment.MiddleCenter
                myStringFormat.Alignment = StringAlignment.Center
                myStringFormat.LineAlignment = StringAlignment.Center
            Case ContentAlignment.MiddleRight
                myStringFormat.Alignment = StringAlignment.Far
                myStringFormat.LineAlignment = StringAlignment.Center
            Case ContentAlignment.TopLeft
                myStringFormat.Alignment = StringAlignment.Near
                myStringFormat.LineAlignment = StringAlignment.Near
            Case ContentAlignment.TopCenter
                myStringFormat.Alignment = StringAlignment.Center
                myStringFormat.LineAlignment = StringAlignment.Near
            Case ContentAlignment.TopRight
                myStringFormat.Alignment = StringAlignment.Far
                myStringFormat.LineAlignment = StringAlignment.Near
        End Select

        ' Stays at 0,0 when there is no image; every use below is guarded by an Image check.
        Dim myImagePoint As Point

        If Me.Image IsNot Nothing Then

            ' Edge alignments keep a 4-pixel margin, and centred ones halve the spare space with
            ' CInt rounding halves to even; e.g. (75 - 16) / 2 = 29.5 gives X = 30.
            Select Case Me.ImageAlign
                Case ContentAlignment.BottomLeft
                    myImagePoint.X = 4
                    myImagePoint.Y = Me.Height - Me.Image.Height - 4
                Case ContentAlignment.BottomCenter
                    myImagePoint.X = CInt((Me.Width - Me.Image.Width) / 2)
                    myImagePoint.Y = Me.Height - Me.Image.Height - 4
                Case ContentAlignment.BottomRight
                    myImagePoint.X = Me.Width - Me.Image.Width - 4
                    myImagePoint.Y = Me.Height - Me.Image.Height - 4
                Case ContentAlignment.MiddleLeft
                    myImagePoint.X = 4
                    myImagePoint.Y = CInt((Me.Height - Me.Image.Height) / 2)
                Case ContentAlignment.MiddleCenter
                    myImagePoint.X = CInt((Me.Width - Me.Image.Width) / 2)
                    myImagePoint.Y = CInt((Me.Height - Me.Image.Height) / 2)
                Case ContentAlignment.MiddleRight
                    myImagePoint.X = Me.Width - Me.Image.Width - 4
                    myImagePoint.Y = CInt((Me.Height - Me.Image.Height) / 2)
                Case ContentAlignment.TopLeft
                    myImagePoint.X = 4
                    myImagePoint.Y = 4
                Case ContentAlignment.TopCenter
                    myImagePoint.X = CInt((Me.Width - Me.Image.Width) / 2)
                    myImagePoint.Y = 4
                Case ContentAlignment.TopRight
                    myImagePoint.X = Me.Width - Me.Image.Width - 4
                    myImagePoint.Y = 4
            End Select

        End If

        ' The replacement is stored in sbRenderer, so Renderer returns the shared renderer
        ' afterwards; a null shared renderer leaves the current one in place.
        If UsesSandbar And CustomRenderer = False Then
            If Not SandBarSupport.Renderer Is Nothing Then
                Me.sbRenderer = SandBarSupport.Renderer
            End If
        End If

        If UsesSandbar Then
            ' Select Case True runs the first case whose condition is True, so Disabled wins over
            ' everything and Pressed sends any enabled state to the last case. In the third
            ' condition And binds tighter than Or, so it reads Hot Or (Pushed And
            ' HighlightWhenPressed).
            Select Case True
                Case state = BtnState.Disabled
                    ' Both the face and the image are drawn with DrawItemState.Disabled, so the
                    ' renderer supplies the faded look.
                    Me.Renderer.DrawButtonHighlight(e.Graphics, myRect, DrawItemState.Disabled, False)

                    If (Me.Image IsNot Nothing) Then
                        Me.Renderer.DrawImageCore(Me.Image, e.Graphics, DrawItemState.Disabled, New Rectangle(myImagePoint.X, myImagePoint.Y, Me.Image.Width, Me.Image.Height))
                    End If

                    ' Disabled text uses a fixed dark system colour rather than ForeColor.
                    e.Graphics.DrawString(Me.Text, Me.Font, _
                                          New SolidBrush(SystemColors.ControlDarkDark), myTextRect, myStringFormat)

                Case state = BtnState.Normal And Not Me.bPressed

                    Me.Renderer.DrawButtonHighlight(e.Graphics, myRect, DrawItemState.None, False)

                    ' The outline is drawn after the renderer's face so it stays on top of it.
                    If (Me.DrawBorder) Then

                        If (Me.CustomRenderer) Then
                            e.Graphics.DrawRectangle(New Pen(Me.BorderColor), myRect)
                        Else
                            e.Graphics.DrawRectangle(New Pen(SandBarSupport.ButtonBorderColor), myRect)
                        End If

                    End If

                    If (Me.Image IsNot Nothing) Then
                        Me.Renderer.DrawImageCore(Me.Image, e.Graphics, DrawItemState.None, New Rectangle(myImagePoint.X, myImagePoint.Y, Me.Image.Width, Me.Image.Height))
                    End If

                    e.Graphics.DrawString(Me.Text, Me.Font, _
                                          New SolidBrush(Me.ForeColor), myTextRect, myStringFormat)

                Case (state = BtnState.Hot Or state = BtnState.Pushed And _
                     Me.HighlightWhenPressed) And Not Me.bPressed

                    Me.Renderer.DrawButtonHighlight(e.Graphics, myRect, DrawItemState.HotLight, False)


                    If (Me.Image IsNot Nothing) Then
                        Me.Renderer.DrawImageCore(Me.Image, e.Graphics, DrawItemState.HotLight, New Rectangle(myImagePoint.X, myImagePoint.Y, Me.Image.Width, Me.Image.Height))
                    End If

                    e.Graphics.DrawString(Me.Text, Me.Font, _
                                          New SolidBrush(Me.ForeColor), myTextRect, myStringFormat)

                ' Reached by a real press, and also by the normal and hot states whenever Pressed
                ' is set, since they fail the earlier cases.
                Case state = BtnState.Pushed Or Me.bPressed

                    Me.Renderer.DrawButtonHighlight(e.Graphics, myRect, DrawItemState.Selected, False)

                    If (Me.Image IsNot Nothing) Then
                        Me.Renderer.DrawImageCore(Me.Image, e.Graphics, DrawItemState.Selected, New Rectangle(myImagePoint.X, myImagePoint.Y, Me.Image.Width, Me.Image.Height))
                    End If

                    e.Graphics.DrawString(Me.Text, Me.Font, _
                                          New SolidBrush(Me.ForeColor), myTextRect, myStringFormat)

            End Select


        Else
            ' Same case order as the renderer path; here every look is composed from fills,
            ' outlines and per-pixel image copies.
            Select Case True
                Case state = BtnState.Disabled
                    If (DrawBorder) Then
                        ' A half-alpha outline makes the disabled border read as faded.
                        e.Graphics.DrawRectangle(New Pen(Color.FromArgb(127, Me.BorderColor)), myRect)
                    End If

                    If Me.Image IsNot Nothing Then
                        ' Works on a copy so Me.Image itself is not modified; the copy is disposed
                        ' after drawing.
                        Dim bmpImage As New Bitmap(Me.Image)
                        'grey out image
                        Dim row, col As Integer
                        Dim intColor As Integer
                        Dim srcPix As Color

                        col = 0
                        While col <= (bmpImage.Width - 1)
                            row = 0
                            While row <= (bmpImage.Height - 1)
                                srcPix = CType(bmpImage.GetPixel(col, row), Color)
                                ' Pixels at alpha 127 or below are left as they are, so mostly
                                ' transparent edges keep their original colour.
                                If srcPix.A > 127 Then
                                    ' Rounded average of the three channels, from 0 to 255.
                                    intColor = CInt(Math.Round((Convert.ToInt32(srcPix.R) + Convert.ToInt32(srcPix.G) + Convert.ToInt32(srcPix.B)) / 3, 0))
                                    ' Each channel becomes the BackColor channel scaled by the
                                    ' average over 255; e.g. BackColor R 240 and average 128 give
                                    ' 240 - (127 / 255) * 240 = 120.47, stored as 120.
                                    Dim colorOffset As Byte = CByte(Me.BackColor.R - ((255 - intColor) / 255) * Me.BackColor.R)
                                    Dim colorOffsetGrn As Byte = CByte(Me.BackColor.G - ((255 - intColor) / 255) * Me.BackColor.G)
                                    Dim colorOffsetBlue As Byte = CByte(Me.BackColor.B - ((255 - intColor) / 255) * Me.BackColor.B)

                                    ' Alpha drops to 30 percent, e.g. 255 becomes 76, so the
                                    ' tinted pixel fades into the background.
                                    srcPix = Color.FromArgb(CInt(srcPix.A * 0.3), colorOffset, colorOffsetGrn, colorOffsetBlue)


                                    bmpImage.SetPixel(col, row, CType(srcPix, Color))
                                End If


                                row = row + 1
                            End While
                            col = col + 1
                        End While

                        Dim newImage As Image = bmpImage
                        e.Graphics.DrawImage(newImage, myImagePoint.X, myImagePoint.Y, newImage.Width, newImage.Height)
                        bmpImage.Dispose()
                    End If

                    e.Graphics.DrawString(Me.Text, Me.Font, System.Drawing.SystemBrushes.ControlDark, myTextRect, myStringFormat)

                Case state = BtnState.Normal And Not Me.bPressed

                    ' Focus marking: with a border, a second outline one pixel inside the first
                    ' makes it two pixels thick; without one, a black wash at alpha 10 darkens the
                    ' face slightly.
                    If (Me.Focused And Me.FocusButton) Then
                        If (Me.DrawBorder) Then
                            ' Shrinks the rectangle for the inner outline; the Inflate(1, 1) that
                            ' follows restores myRect for the outer border below.
                            myRect.Inflate(-1, -1)
                            e.Graphics.DrawRectangle(New Pen(Me.BorderColor), myRect)
                            ' reset rectangle
                            myRect.Inflate(1, 1)

                        Else
                            myBrush.Color = Color.FromArgb(10, 0, 0, 0)
                            e.Graphics.FillRectangle(myBrush, myRect)

                        End If
                    End If


                    If (Me.DrawBorder) Then
                        Using borderPen As New Pen(Me.BorderColor)
                            e.Graphics.DrawRectangle(borderPen, myRect)
                        End Using
                    End If

                    ' In this look the text goes down before the image, so an overlapping image
                    ' covers it.
                    Using textBrush As New SolidBrush(Me.ForeColor)
                        e.Graphics.DrawString(Me.Text, Me.Font, _
                                              textBrush, myTextRect, myStringFormat)
                    End Using

                    If (Me.Image IsNot Nothing) Then
                        Dim bmpImage As New Bitmap(Me.Image)
                        'transparent image
                        Dim row, col As Integer
                        Dim intColor As Single
                        Dim srcPix As Color

                        col = 0
                        While col <= (bmpImage.Width - 1)
                            row = 0
                            While row <= (bmpImage.Height - 1)
                                srcPix = CType(bmpImage.GetPixel(col, row), Color)
                                'image transparency factor
                                intColor = 0.67
                                ' Only alpha changes, to 67 percent of the original, e.g. 255
                                ' becomes 171; the colour channels are kept.
                                srcPix = Color.FromArgb(CInt(srcPix.A * intColor), srcPix)
                                bmpImage.SetPixel(col, row, CType(srcPix, Color))

                                row = row + 1
                            End While
                            col = col + 1
                        End While
                        Dim newImage As Image
                        newImage = bmpImage

                        e.Graphics.DrawImage(newImage, myImagePoint.X, myImagePoint.Y, newImage.Width, newImage.Height)
                        bmpImage.Dispose()
                    End If


                Case (state = BtnState.Hot Or state = BtnState.Pushed And _
                     Me.HighlightWhenPressed) And Not Me.bPressed

                    ' The highlight at alpha 77 both tints the image copy and washes the face.
                    Dim defaultColor As Color = mHighlightColor
                    defaultColor = Color.FromArgb(77, defaultColor)
                    ' An opaque white base makes the translucent layers that follow blend against
                    ' white rather than BackColor.
                    myBrush.Color = Color.FromArgb(255, 255, 255)
                    e.Graphics.FillRectangle(myBrush, myRect)

                    If Me.Image IsNot Nothing Then
                        ' The tinted copy is drawn one pixel down and right, and the original goes
                        ' on later one pixel up and left of the base point, so the copy acts as a
                        ' shadow under a raised image.
                        myImagePoint.Offset(1, 1)

                        Dim bmpImage As New Bitmap(Me.Image)
                        'transparent image
                        Dim row, col As Integer
                        Dim intColor As Single
                        Dim srcPix As Color

                        col = 0
                        While col <= (bmpImage.Width - 1)
                            row = 0
                            While row <= (bmpImage.Height - 1)
                                srcPix = CType(bmpImage.GetPixel(col, row), Color)
                                'image transparency factor
                                intColor = 0.67
                                ' Mixes 67 percent of each image channel with 33 percent of the
                                ' highlight and keeps the pixel's alpha; e.g. image R 200 and
                                ' highlight R 51 give 200*0.67 + 51*0.33 = 150.83, stored as 151.
                                srcPix = Color.FromArgb(CInt(srcPix.A), CInt(srcPix.R * intColor + defaultColor.R * (1.0! - intColor)), CInt(srcPix.G * intColor + defaultColor.G * (1.0! - intColor)), CInt(srcPix.B * intColor + defaultColor.B * (1.0! - intColor)))
                                bmpImage.SetPixel(col, row, CType(srcPix, Color))

                                row = row + 1
                            End While
                            col = col + 1
                        End While
                        Dim newImage As Image
                        newImage = bmpImage

                        e.Graphics.DrawImage(newImage, myImagePoint.X, myImagePoint.Y, newImage.Width, newImage.Height)
                        bmpImage.Dispose()

                    End If


                    ' White at alpha 150 and then the highlight at alpha 77 wash over the face and
                    ' the tinted copy, softening the copy before the sharp original is drawn on
                    ' top.
                    myBrush.Color = Color.FromArgb(150, 255, 255, 255)
                    e.Graphics.FillRectangle(myBrush, myRect)

                    myBrush.Color = defaultColor
                    e.Graphics.FillRectangle(myBrush, myRect)


                    ' Full-strength highlight outline around the hot face.
                    e.Graphics.DrawRectangle(New Pen(mHighlightColor), myRect)

                    e.Graphics.DrawString(Me.Text, Me.Font, System.Drawing.SystemBrushes.ControlText, myTextRect, myStringFormat)

                    If (Me.Image IsNot Nothing) Then
                        ' Offset(-2, -2) undoes the earlier (1, 1) and moves one pixel further;
                        ' e.g. a base of 30,4 puts the copy at 31,5 and the original at 29,3.
                        myImagePoint.Offset(-2, -2)
                        e.Graphics.DrawImage(Me.Image, myImagePoint.X, myImagePoint.Y, Me.Image.Width, Me.Image.Height)
                    End If

                Case state = BtnState.Pushed Or Me.bPressed
                    Dim defaultColor As Color = mHighlightColor
                    ' Alpha 127 is stronger than the hot look's 77, so the pushed face is darker.
                    defaultColor = Color.FromArgb(127, defaultColor)
                    myBrush.Color = Color.FromArgb(255, 255, 255)
                    e.Graphics.FillRectangle(myBrush, myRect)

                    myBrush.Color = defaultColor
                    e.Graphics.FillRectangle(myBrush, myRect)


                    e.Graphics.DrawRectangle(New Pen(mHighlightColor), myRect)

                    e.Graphics.DrawString(Me.Text, Me.Font, System.Drawing.SystemBrushes.ControlDarkDark, myTextRect, myStringFormat)

                    ' The image is drawn unaltered at its base point after all fills, so the wash
                    ' does not tint it.
                    If (Me.Image IsNot Nothing) Then
                        e.Graphics.DrawImage(Me.Image, myImagePoint.X, myImagePoint.Y, Me.Image.Width, Me.Image.Height)
                    End If
            End Select
        End If

        ' myBrush was reused for every fill above, so it and the string format are disposed once
        ' here.
        myBrush.Dispose()
        myStringFormat.Dispose()

    End Sub

End Class
