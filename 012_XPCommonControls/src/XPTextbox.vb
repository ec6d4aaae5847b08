Imports System.ComponentModel.Design
Imports System.Drawing.Drawing2D
Imports System.ComponentModel
Imports HTCLib

''' <summary>
''' A TextBox drawing a flat one-pixel frame. The frame uses HighlightColor while the box is focused
''' or under the mouse and enabled, and BorderColor otherwise.
''' </summary>
<System.ComponentModel.Designer(GetType(OwnerTextboxDesigner))> Public Class XPTextBox
    Inherits System.Windows.Forms.TextBox

    Public Enum BtnState
        Disabled
        Normal
        Hot
        Pushed
    End Enum

    Private IsDown As Boolean = False
    ''' <summary>
    ''' These defaults match the DefaultValueAttribute names, so the designer serializes only
    ''' changed colors.
    ''' </summary>
    Private mHighlightColor As System.Drawing.Color = System.Drawing.SystemColors.Highlight
    Private mBorderColor As System.Drawing.Color = System.Drawing.SystemColors.Control
    Private bInsideControl As Boolean = False

    Public Sub New()

        'This call allows the class to maintain a buffered graphics so the control
        'is painted with minimal flicker as the user presses down the control
        Me.SetStyle(ControlStyles.DoubleBuffer, True)

    End Sub

#Region "Properties"

    <Browsable(True) _
        , CategoryAttribute("Appearance") _
        , DefaultValueAttribute(GetType(System.Drawing.Color), "Highlight") _
        , Description("the color to blend when highlighted")> _
    Public Property HighlightColor() As System.Drawing.Color
        Get
            Return mHighlightColor
        End Get
        Set(ByVal Value As System.Drawing.Color)
            mHighlightColor = Value
            Me.Invalidate()
        End Set
    End Property

    <Browsable(True) _
        , CategoryAttribute("Appearance") _
        , DefaultValueAttribute(GetType(System.Drawing.Color), "Control") _
        , Description("the color to draw for the border")> _
    Public Property BorderColor() As System.Drawing.Color
        Get
            Return mBorderColor
        End Get
        Set(ByVal Value As System.Drawing.Color)
            mBorderColor = Value

            Me.Invalidate()
        End Set
    End Property

    ''' <summary>
    ''' Ignored outside design mode, where hover state comes only from OnMouseEnter and
    ''' OnMouseLeave. OwnerTextboxDesigner sets it to preview the hover frame.
    ''' </summary>
    Public WriteOnly Property InsideCtrl() As Boolean
        Set(ByVal Value As Boolean)
            If Me.DesignMode Then
                bInsideControl = Value
            End If
        End Set
    End Property

#End Region

#Region " The Paint Methods "

    Protected Overrides Sub OnPaint(ByVal e As System.Windows.Forms.PaintEventArgs)

        ' This method handles painting the textbox
        ' Painting is handled by the wm_ncpaint method (Win32 message) (down in the WndProc)
        ' This method exists so that the designer draws the border correctly 
        ' Remove it if you want to see the .NET buggyness... 
        e.Graphics.DrawRectangle(SystemPens.Highlight, e.ClipRectangle)
        ' When the designer is being used this will simply draw a highlight border around the 
        ' textbox and not overpaint the text. It will also draw the focus border as it 
        ' does sometimes to indicate that you want to move around the textbox. In 
        ' practical terms, it means that everything works well in the designer this way
    End Sub

    ''' <summary>
    ''' A window DC, not a client DC, is taken because the frame lies in the non-client area. One is
    ''' taken and released for every message, painted or not.
    ''' </summary>
    Protected Overrides Sub WndProc(ByRef m As System.Windows.Forms.Message)

        ' This method handles the Windows API messages being sent to the control
        ' For this case, youre only interested in the WM_NCPAINT messagethereby overriding 
        ' the default paint method of the textbox and allowing you to paint the flat border 
        ' of your choice, getting round the fact that when there is a scrollbar on a textbox, 
        ' the nonstandard border is painted nonflat.

        Dim hDC As IntPtr = Win32API.GetWindowDC(Me.Handle)
        Dim g As Graphics = Graphics.FromHdc(hDC) ' the one that works!

        Select Case m.Msg

            Case Win32.WindowMessages.WM_NCPAINT

                ' WM_NCPAINT is always passed on: a box that did not finish it is not repainted
                ' after it is hidden and shown again. Without scrollbars the frame then comes only
                ' from the WM_PAINT branch.
                MyBase.WndProc(m)
                If Me.ScrollBars <> ScrollBars.None Then
                    ' A 2 px pen in the background color, or Control when disabled, paints over
                    ' the system border between the outer frame and the text.
                    Dim newPen As New Pen(CType(IIf(Enabled, BackColor, SystemColors.Control), Color), 2)
                    g.DrawRectangle(newPen, New Rectangle(2, 2, Width - 3, Height - 3))
                    newPen.Dispose()
                    PaintFlatControlBorder(Me, g)
                End If


            Case Win32.WindowMessages.WM_PAINT

                ' Base painting runs first so the frame drawn afterwards is not painted over.
                MyBase.WndProc(m)
                Dim newPen As New Pen(CType(IIf(Enabled, BackColor, SystemColors.Control), Color), 2)
                g.DrawRectangle(newPen, New Rectangle(2, 2, Width - 3, Height - 3))
                newPen.Dispose()
                PaintFlatControlBorder(Me, g)


            Case Else
                MyBase.WndProc(m)
        End Select

        Win32API.ReleaseDC(m.HWnd, hDC)
        g.Dispose()


    End Sub

    ''' <summary>
    ''' A disabled box always takes BorderColor, whatever its focus or hover state.
    ''' </summary>
    Private Sub PaintFlatControlBorder(ByVal ctrl As Control, ByVal g As Graphics)

        ' This private sub handles painting the border whenever it is needed (as defined by 
        ' the windows paint message). This gets around the limitation of the scrollbars overwriting 
        ' the border when the textbox is in multiline mode. It also allows you to paint the border 
        ' with a color to suit you rather than whatever it was assigned by the system.

        ' grab the rectangle of the control
        Dim rect As New Rectangle(0, 0, ctrl.Width(), ctrl.Height())
        Dim rect2 As Rectangle = rect
        Dim pt As Point

        ' grab the mouse position
        pt = Parent.PointToClient(Control.MousePosition())

        ' if the control has the focus or the mouse is over it, then draw it in the highlight color
        If (ctrl.Focused Or bInsideControl) And ctrl.Enabled Then
            ControlPaint.DrawBorder(g, rect, mHighlightColor, ButtonBorderStyle.Solid)
        Else
            ControlPaint.DrawBorder(g, rect, mBorderColor, ButtonBorderStyle.Solid)
        End If
    End Sub

#End Region

#Region "Control Events"

    Protected Overrides Sub OnLostFocus(ByVal e As System.EventArgs)
        MyBase.OnLostFocus(e)
        ' Invalidate leads to WM_PAINT, which redraws the frame in the new color.
        Me.Invalidate()

    End Sub

    Protected Overrides Sub OnGotFocus(ByVal e As System.EventArgs)
        MyBase.OnGotFocus(e)
        Me.Invalidate()

    End Sub

    Protected Overrides Sub OnMouseEnter(ByVal e As System.EventArgs)
        MyBase.OnMouseEnter(e)
        bInsideControl = True
        Me.Invalidate() ' repaint control because of the mouse move

    End Sub

    Protected Overrides Sub OnMouseLeave(ByVal e As System.EventArgs)
        MyBase.OnMouseLeave(e)
        bInsideControl = False
        Me.Invalidate() ' repaint control because of the mouse move

    End Sub

#End Region


End Class

''' <summary>
''' Forwards design-surface hover to InsideCtrl so the highlight frame can be seen in the designer.
''' </summary>
Friend Class OwnerTextboxDesigner
    Inherits Windows.Forms.Design.ControlDesigner

    Protected Overrides Sub OnMouseEnter()

        Dim XPcb As XPTextBox

        XPcb = CType(Control, XPTextBox)

        XPcb.InsideCtrl = True

        XPcb.Invalidate() ' repaint control because of the mouse move

    End Sub


    Protected Overrides Sub OnMouseLeave()

        Dim XPcb As XPTextBox

        XPcb = CType(Control, XPTextBox)

        XPcb.InsideCtrl = False

        XPcb.Invalidate() ' repaint control because of the mouse move

    End Sub

End Class
