''' <summary>
''' Notification-style form that slides up from the bottom-right corner of the primary screen's
''' working area until it is 130 pixels tall. Clicks on its labels, panel and picture activate the
''' form stored in ActivateForm, and OwnerButton1 closes the popup. ActivateForm must be set before
''' any of those clicks, because the handlers call Activate on it directly.
''' </summary>
Public Class PopupForm

    Private frmParent As System.Windows.Forms.Form

    Public Sub New()
        MyBase.New()

        'This call is required by the Windows Form Designer.
        InitializeComponent()
    End Sub

    Public Property ActivateForm() As Form
        Get
            Return frmParent
        End Get
        Set(ByVal Value As Form)
            frmParent = Value
        End Set
    End Property

    Private Sub Label1_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles Label1.Click
        frmParent.Activate()
    End Sub

    Private Sub Panel1_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles Panel1.Click
        frmParent.Activate()
    End Sub

    Private Sub PictureBox1_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles PictureBox1.Click
        frmParent.Activate()
    End Sub

    Private Sub VisualStyleLinkLabel1_LinkClicked(ByVal sender As System.Object, ByVal e As System.Windows.Forms.LinkLabelLinkClickedEventArgs)
        frmParent.Activate()
    End Sub

    Private Sub OwnerButton1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles OwnerButton1.Click
        Me.Close()
    End Sub

    Public Overridable Sub ShowAtBottom()
        Me.Visible = True
        Me.Activate()

        ' The form starts right-aligned with zero height, sitting on the bottom edge of the
        ' working area.
        Me.Left = Screen.PrimaryScreen.WorkingArea.Right - Me.Width
        Me.Top = Screen.PrimaryScreen.WorkingArea.Bottom
        Me.Height = 0

        ' Each step moves the top up one pixel and adds one pixel of height until the form is 130
        ' pixels tall. DoEvents lets it repaint between steps, and Sleep(1) paces the slide.
        Do Until Me.Top - 1 < Screen.PrimaryScreen.WorkingArea.Bottom - 130
            Me.Top = Me.Top - 1
            Me.Height = Me.Height + 1
            Application.DoEvents()
            System.Threading.Thread.Sleep(1)
        Loop
        ' Snaps the form to its exact final position and height after the loop.
        Me.Top = Screen.PrimaryScreen.WorkingArea.Bottom - 130
        Me.Height = 130

    End Sub

    Private Sub Label2_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Label2.Click
        frmParent.Activate()
    End Sub
End Class
