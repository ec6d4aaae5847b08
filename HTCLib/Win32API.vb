Namespace Win32

    ''' <summary>
    ''' The window message numbers the controls handle or send.
    ''' </summary>
    Public Enum WindowMessages As Integer
        WM_PAINT = &HF
        WM_NCPAINT = &H85
        WM_SYSCOMMAND = &H112
    End Enum

End Namespace

''' <summary>
''' The user32 window calls the controls make on their own windows, carried out through Windows Forms
''' so the device contexts are ones that Graphics.FromHdc can draw on.
''' </summary>
Public Class Win32API

    ''' <summary>
    ''' Each device context handed out, with the Graphics that owns it until ReleaseDC.
    ''' </summary>
    Private Shared DCs As New Dictionary(Of IntPtr, Graphics)

    Public Shared Function GetWindowDC(ByVal hWnd As IntPtr) As IntPtr
        Dim g As Graphics = Control.FromHandle(hWnd).CreateGraphics()
        Dim hDC As IntPtr = g.GetHdc()
        DCs(hDC) = g
        Return hDC
    End Function

    ''' <summary>
    ''' Returns 1 when the device context was released, 0 when it was not handed out.
    ''' </summary>
    Public Shared Function ReleaseDC(ByVal hWnd As IntPtr, ByVal hDC As IntPtr) As Integer
        Dim g As Graphics = Nothing
        If Not DCs.TryGetValue(hDC, g) Then Return 0
        DCs.Remove(hDC)
        g.ReleaseHdc(hDC)
        g.Dispose()
        Return 1
    End Function

    ''' <summary>
    ''' Takes the mouse capture from the control of this program's windows that holds it.
    ''' </summary>
    Public Shared Function ReleaseCapture() As Boolean
        For Each f As Form In Application.OpenForms
            If ReleaseCapture(f) Then Return True
        Next
        Return False
    End Function

    Private Shared Function ReleaseCapture(ByVal c As Control) As Boolean
        If c.Capture Then
            c.Capture = False
            Return True
        End If
        For Each child As Control In c.Controls
            If ReleaseCapture(child) Then Return True
        Next
        Return False
    End Function

    ''' <summary>
    ''' Hands the message to the window's procedure and returns its result.
    ''' </summary>
    Public Shared Function SendMessage(ByVal hWnd As IntPtr, ByVal wMsg As Win32.WindowMessages, ByVal wParam As Integer, ByVal lParam As Integer) As Integer
        Dim m As Message = Message.Create(hWnd, wMsg, New IntPtr(wParam), New IntPtr(lParam))
        Control.FromHandle(hWnd).WindowTarget.OnMessage(m)
        Return m.Result.ToInt32()
    End Function

End Class
