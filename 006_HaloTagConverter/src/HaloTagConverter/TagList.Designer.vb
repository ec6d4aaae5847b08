Namespace HaloTagConverter

    Partial Public Class TagList
        Inherits System.Windows.Forms.Form

        Friend WithEvents TreeView1 As HTCLib.TreeViewEX
        Friend WithEvents ContextMenu1 As System.Windows.Forms.ContextMenu
        Friend WithEvents MenuItem1 As System.Windows.Forms.MenuItem
        Friend WithEvents MenuItem2 As System.Windows.Forms.MenuItem
        Friend WithEvents MenuItem3 As System.Windows.Forms.MenuItem

        Public Sub New()
            MyBase.New()
            InitializeComponent()
        End Sub

        Private Sub InitializeComponent()
            Me.TreeView1 = New HTCLib.TreeViewEX
            Me.ContextMenu1 = New System.Windows.Forms.ContextMenu
            Me.MenuItem1 = New System.Windows.Forms.MenuItem
            Me.MenuItem2 = New System.Windows.Forms.MenuItem
            Me.MenuItem3 = New System.Windows.Forms.MenuItem
            Me.SuspendLayout()
            '
            'TreeView1
            '
            Me.TreeView1.ContextMenu = Me.ContextMenu1
            Me.TreeView1.Dock = System.Windows.Forms.DockStyle.Fill
            Me.TreeView1.HideSelection = False
            Me.TreeView1.Name = "TreeView1"
            Me.TreeView1.TabIndex = 0
            '
            'ContextMenu1
            '
            Me.ContextMenu1.MenuItems.AddRange(New System.Windows.Forms.MenuItem() {Me.MenuItem1, Me.MenuItem2, Me.MenuItem3})
            '
            'MenuItem1
            '
            Me.MenuItem1.Index = 0
            Me.MenuItem1.Text = "&Extract Tag"
            '
            'MenuItem2
            '
            Me.MenuItem2.Index = 1
            Me.MenuItem2.Text = "&Use as Map Info"
            '
            'MenuItem3
            '
            Me.MenuItem3.Index = 2
            Me.MenuItem3.Text = "&Remove Map Info"
            '
            'TagList
            '
            Me.AutoScaleBaseSize = New System.Drawing.Size(5, 13)
            Me.ClientSize = New System.Drawing.Size(320, 400)
            Me.Controls.Add(Me.TreeView1)
            Me.Name = "TagList"
            Me.Text = "TagList"
            Me.ResumeLayout(False)

        End Sub

    End Class

End Namespace
