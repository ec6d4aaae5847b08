' Holds the SandBar renderer shared by the controls and a button border color derived from it,
' along with fixed border color tables for the Office 2002, Office 2003 and Whidbey looks. Setting
' Renderer recalculates SandBarSupport.ButtonBorderColor. An exact Office2003Renderer picks a
' per-scheme color from Office2003Colors, a subclass of it uses the renderer's ShadowColor, and
' any other renderer gets the system ControlDark. The default renderer is assigned to the backing
' field rather than through the property, so ButtonBorderColor keeps the default Color value until
' Renderer is set at least once.
Imports System.Drawing

Public Module SandBarSupport

    Private sbRenderer As TD.SandBar.OfficeRendererBase = New TD.SandBar.Office2003Renderer
    Public Property Renderer() As TD.SandBar.OfficeRendererBase
        Get
            Return sbRenderer
        End Get
        Set(ByVal Value As TD.SandBar.OfficeRendererBase)
            sbRenderer = Value

            If TypeOf sbRenderer Is TD.SandBar.Office2003Renderer Then
                ' The type names are compared because TypeOf is also true for subclasses; this way
                ' a derived Office2003Renderer skips the fixed scheme colors and falls through to
                ' its own ShadowColor.
                Dim strType As String = sbRenderer.GetType.ToString
                ' special case handling for a renderer exact type
                If strType = GetType(TD.SandBar.Office2003Renderer).ToString Then
                    ' assume this should be office 2003!
                    Dim r As TD.SandBar.Office2003Renderer = sbRenderer
                    ' Only the Blue, Olive and Silver schemes have fixed colors; any other scheme
                    ' value reaches Case Else and uses the renderer's ShadowColor.
                    Select Case r.ColorScheme
                        Case TD.SandBar.Office2003Renderer.Office2003ColorScheme.Blue
                            ButtonBorderColor = XPCommonControls.Office2003Colors.BlueButtonBorderColor
                        Case TD.SandBar.Office2003Renderer.Office2003ColorScheme.Olive
                            ButtonBorderColor = XPCommonControls.Office2003Colors.OliveButtonBorderColor
                        Case TD.SandBar.Office2003Renderer.Office2003ColorScheme.Silver
                            ButtonBorderColor = XPCommonControls.Office2003Colors.SilverButtonBorderColor
                        Case Else
                            ButtonBorderColor = sbRenderer.ShadowColor
                    End Select
                Else
                    ButtonBorderColor = sbRenderer.ShadowColor
                End If
            Else
                ButtonBorderColor = System.Drawing.SystemColors.ControlDark
            End If
        End Set
    End Property

    ''' <summary>
    ''' This has no initializer and is written only by the Renderer setter, so read it after the
    ''' renderer has been assigned.
    ''' </summary>
    Public ButtonBorderColor As System.Drawing.Color

End Module

Public Module Office2002Colors

    Public ButtonBorderColor As System.Drawing.Color = System.Drawing.SystemColors.ControlDark


End Module

Public Module Office2003Colors

    Public BlueButtonBorderColor As System.Drawing.Color = System.Drawing.Color.FromArgb(70, 120, 200)
    Public OliveButtonBorderColor As System.Drawing.Color = System.Drawing.Color.FromArgb(150, 170, 130)
    Public SilverButtonBorderColor As System.Drawing.Color = System.Drawing.Color.FromArgb(150, 150, 180)
    Public DefaultButtonBorderColor As System.Drawing.Color = System.Drawing.SystemColors.ControlDark

End Module


''' <summary>
''' Every entry here is ControlDark, so choosing a scheme makes no visual difference in this table.
''' </summary>
Public Module WhidbeyColors

    Public BlueButtonBorderColor As System.Drawing.Color = System.Drawing.SystemColors.ControlDark
    Public OliveButtonBorderColor As System.Drawing.Color = System.Drawing.SystemColors.ControlDark
    Public SilverButtonBorderColor As System.Drawing.Color = System.Drawing.SystemColors.ControlDark
    Public DefaultButtonBorderColor As System.Drawing.Color = System.Drawing.SystemColors.ControlDark

End Module
