Partial Class ScrollPanel
    Inherits System.Windows.Forms.UserControl

    'UserControl overrides dispose to clean up the component list.
    Protected Overloads Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing Then
            If Not (components Is Nothing) Then
                components.Dispose()
            End If
        End If
        MyBase.Dispose(disposing)
    End Sub

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    Friend WithEvents OwnerButton1 As XPCommonControls.OwnerButton
    Friend WithEvents OwnerButton2 As XPCommonControls.OwnerButton
    Friend WithEvents Panel1 As System.Windows.Forms.Panel
    Friend WithEvents Panel2 As System.Windows.Forms.Panel
    Friend WithEvents ScrollTimer As System.Windows.Forms.Timer
    Friend WithEvents TestControl As System.Windows.Forms.Label
    <System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container
        Dim resources As System.Resources.ResourceManager = New System.Resources.ResourceManager(GetType(ScrollPanel))
        Me.OwnerButton1 = New XPCommonControls.OwnerButton
        Me.OwnerButton2 = New XPCommonControls.OwnerButton
        Me.Panel1 = New System.Windows.Forms.Panel
        Me.Panel2 = New System.Windows.Forms.Panel
        Me.ScrollTimer = New System.Windows.Forms.Timer(Me.components)
        Me.TestControl = New System.Windows.Forms.Label
        Me.Panel1.SuspendLayout()
        Me.Panel2.SuspendLayout()
        Me.SuspendLayout()
        '
        'OwnerButton1
        '
        Me.OwnerButton1.BorderColor = System.Drawing.Color.Black
        Me.OwnerButton1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.OwnerButton1.DrawBorder = True
        Me.OwnerButton1.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.OwnerButton1.FocusButton = False
        Me.OwnerButton1.HighlightWhenPressed = True
        Me.OwnerButton1.Image = CType(resources.GetObject("OwnerButton1.Image"), System.Drawing.Image)
        Me.OwnerButton1.Location = New System.Drawing.Point(0, 0)
        Me.OwnerButton1.Name = "OwnerButton1"
        Me.OwnerButton1.Renderer = New TD.SandBar.Office2003Renderer()
        Me.OwnerButton1.Size = New System.Drawing.Size(168, 12)
        Me.OwnerButton1.TabIndex = 0
        Me.OwnerButton1.UsesSandbar = True
        Me.OwnerButton1.Visible = False
        '
        'OwnerButton2
        '
        Me.OwnerButton2.BorderColor = System.Drawing.Color.Black
        Me.OwnerButton2.Dock = System.Windows.Forms.DockStyle.Fill
        Me.OwnerButton2.DrawBorder = True
        Me.OwnerButton2.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.OwnerButton2.FocusButton = False
        Me.OwnerButton2.HighlightWhenPressed = True
        Me.OwnerButton2.Image = CType(resources.GetObject("OwnerButton2.Image"), System.Drawing.Image)
        Me.OwnerButton2.Location = New System.Drawing.Point(0, 0)
        Me.OwnerButton2.Name = "OwnerButton2"
        Me.OwnerButton2.Renderer = New TD.SandBar.Office2003Renderer
        Me.OwnerButton2.Size = New System.Drawing.Size(168, 12)
        Me.OwnerButton2.TabIndex = 1
        Me.OwnerButton2.UsesSandbar = True
        Me.OwnerButton2.Visible = False
        '
        'Panel1
        '
        Me.Panel1.Controls.Add(Me.OwnerButton1)
        Me.Panel1.Dock = System.Windows.Forms.DockStyle.Top
        Me.Panel1.Location = New System.Drawing.Point(0, 0)
        Me.Panel1.Name = "Panel1"
        Me.Panel1.Size = New System.Drawing.Size(168, 12)
        Me.Panel1.TabIndex = 2
        '
        'Panel2
        '
        Me.Panel2.Controls.Add(Me.OwnerButton2)
        Me.Panel2.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.Panel2.Location = New System.Drawing.Point(0, 156)
        Me.Panel2.Name = "Panel2"
        Me.Panel2.Size = New System.Drawing.Size(168, 12)
        Me.Panel2.TabIndex = 3
        '
        'ScrollTimer
        '
        Me.ScrollTimer.Interval = 20
        '
        'TestControl
        '
        Me.TestControl.Location = New System.Drawing.Point(0, 16)
        Me.TestControl.Name = "TestControl"
        Me.TestControl.Size = New System.Drawing.Size(8, 8)
        Me.TestControl.TabIndex = 4
        '
        'ScrollPanel
        '
        Me.BackColor = System.Drawing.SystemColors.Control
        Me.Controls.Add(Me.Panel2)
        Me.Controls.Add(Me.Panel1)
        Me.Controls.Add(Me.TestControl)
        Me.Name = "ScrollPanel"
        Me.Size = New System.Drawing.Size(168, 168)
        Me.Panel1.ResumeLayout(False)
        Me.Panel2.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub

End Class
