Partial Class TagArchive
    Inherits System.Windows.Forms.Form

    Friend WithEvents ListBox1 As System.Windows.Forms.ListBox
    Friend WithEvents OwnerButton1 As XPCommonControls.OwnerButton
    Friend WithEvents OwnerButton2 As XPCommonControls.OwnerButton
    Friend WithEvents OwnerButton3 As XPCommonControls.OwnerButton
    Friend WithEvents OpenFileDialog1 As System.Windows.Forms.OpenFileDialog
    Friend WithEvents SaveFileDialog1 As System.Windows.Forms.SaveFileDialog

    Public Sub New()
        MyBase.New()
        InitializeComponent()
    End Sub

    Private Sub InitializeComponent()
        Me.ListBox1 = New System.Windows.Forms.ListBox
        Me.OwnerButton1 = New XPCommonControls.OwnerButton
        Me.OwnerButton2 = New XPCommonControls.OwnerButton
        Me.OwnerButton3 = New XPCommonControls.OwnerButton
        Me.OpenFileDialog1 = New System.Windows.Forms.OpenFileDialog
        Me.SaveFileDialog1 = New System.Windows.Forms.SaveFileDialog
        Me.SuspendLayout()
        '
        'ListBox1
        '
        Me.ListBox1.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
                    Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.ListBox1.HorizontalScrollbar = True
        Me.ListBox1.IntegralHeight = False
        Me.ListBox1.Location = New System.Drawing.Point(8, 8)
        Me.ListBox1.Name = "ListBox1"
        Me.ListBox1.Size = New System.Drawing.Size(376, 216)
        Me.ListBox1.TabIndex = 0
        '
        'OwnerButton1
        '
        Me.OwnerButton1.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.OwnerButton1.DrawBorder = True
        Me.OwnerButton1.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.OwnerButton1.Location = New System.Drawing.Point(8, 232)
        Me.OwnerButton1.Name = "OwnerButton1"
        Me.OwnerButton1.Size = New System.Drawing.Size(96, 23)
        Me.OwnerButton1.TabIndex = 1
        Me.OwnerButton1.Text = "Add Tags..."
        '
        'OwnerButton2
        '
        Me.OwnerButton2.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.OwnerButton2.DrawBorder = True
        Me.OwnerButton2.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.OwnerButton2.Location = New System.Drawing.Point(112, 232)
        Me.OwnerButton2.Name = "OwnerButton2"
        Me.OwnerButton2.Size = New System.Drawing.Size(96, 23)
        Me.OwnerButton2.TabIndex = 2
        Me.OwnerButton2.Text = "Remove"
        '
        'OwnerButton3
        '
        Me.OwnerButton3.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.OwnerButton3.DrawBorder = True
        Me.OwnerButton3.Enabled = False
        Me.OwnerButton3.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.OwnerButton3.Location = New System.Drawing.Point(264, 232)
        Me.OwnerButton3.Name = "OwnerButton3"
        Me.OwnerButton3.Size = New System.Drawing.Size(120, 23)
        Me.OwnerButton3.TabIndex = 3
        Me.OwnerButton3.Text = "Create Archive..."
        '
        'OpenFileDialog1
        '
        Me.OpenFileDialog1.Filter = "All Files (*.*)|*.*"
        Me.OpenFileDialog1.Multiselect = True
        Me.OpenFileDialog1.Title = "Add Tags"
        '
        'SaveFileDialog1
        '
        Me.SaveFileDialog1.DefaultExt = "zip"
        Me.SaveFileDialog1.Filter = "Zip Archives (*.zip)|*.zip"
        Me.SaveFileDialog1.Title = "Save Tag Archive"
        '
        'TagArchive
        '
        Me.AutoScaleBaseSize = New System.Drawing.Size(5, 13)
        Me.ClientSize = New System.Drawing.Size(392, 263)
        Me.Controls.Add(Me.OwnerButton3)
        Me.Controls.Add(Me.OwnerButton2)
        Me.Controls.Add(Me.OwnerButton1)
        Me.Controls.Add(Me.ListBox1)
        Me.Name = "TagArchive"
        Me.Text = "Tag Archive"
        Me.ResumeLayout(False)

    End Sub

End Class
