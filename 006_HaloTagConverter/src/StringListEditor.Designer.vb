Partial Class StringListEditor
    Inherits System.Windows.Forms.Form

    Friend WithEvents ListBox1 As System.Windows.Forms.ListBox
    Friend WithEvents TextBox1 As System.Windows.Forms.TextBox
    Friend WithEvents OwnerButton1 As XPCommonControls.OwnerButton
    Friend WithEvents OwnerButton2 As XPCommonControls.OwnerButton
    Friend WithEvents OpenFileDialog1 As System.Windows.Forms.OpenFileDialog
    Friend WithEvents SaveFileDialog1 As System.Windows.Forms.SaveFileDialog

    Public Sub New()
        MyBase.New()
        InitializeComponent()
    End Sub

    Private Sub InitializeComponent()
        Me.ListBox1 = New System.Windows.Forms.ListBox
        Me.TextBox1 = New System.Windows.Forms.TextBox
        Me.OwnerButton1 = New XPCommonControls.OwnerButton
        Me.OwnerButton2 = New XPCommonControls.OwnerButton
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
        Me.ListBox1.Size = New System.Drawing.Size(376, 184)
        Me.ListBox1.TabIndex = 0
        '
        'TextBox1
        '
        Me.TextBox1.AcceptsReturn = True
        Me.TextBox1.Anchor = CType(((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.TextBox1.Location = New System.Drawing.Point(8, 200)
        Me.TextBox1.Multiline = True
        Me.TextBox1.Name = "TextBox1"
        Me.TextBox1.ScrollBars = System.Windows.Forms.ScrollBars.Vertical
        Me.TextBox1.Size = New System.Drawing.Size(376, 64)
        Me.TextBox1.TabIndex = 1
        '
        'OwnerButton1
        '
        Me.OwnerButton1.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.OwnerButton1.DrawBorder = True
        Me.OwnerButton1.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.OwnerButton1.Location = New System.Drawing.Point(8, 272)
        Me.OwnerButton1.Name = "OwnerButton1"
        Me.OwnerButton1.Size = New System.Drawing.Size(96, 23)
        Me.OwnerButton1.TabIndex = 2
        Me.OwnerButton1.Text = "Open..."
        '
        'OwnerButton2
        '
        Me.OwnerButton2.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.OwnerButton2.DrawBorder = True
        Me.OwnerButton2.Enabled = False
        Me.OwnerButton2.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.OwnerButton2.Location = New System.Drawing.Point(288, 272)
        Me.OwnerButton2.Name = "OwnerButton2"
        Me.OwnerButton2.Size = New System.Drawing.Size(96, 23)
        Me.OwnerButton2.TabIndex = 3
        Me.OwnerButton2.Text = "Save As..."
        '
        'OpenFileDialog1
        '
        Me.OpenFileDialog1.Filter = "String Lists (*.unicode_string_list)|*.unicode_string_list|All Files (*.*)|*.*"
        Me.OpenFileDialog1.Title = "Open String List"
        '
        'SaveFileDialog1
        '
        Me.SaveFileDialog1.Filter = "String Lists (*.unicode_string_list)|*.unicode_string_list|All Files (*.*)|*.*"
        Me.SaveFileDialog1.Title = "Save String List"
        '
        'StringListEditor
        '
        Me.AutoScaleBaseSize = New System.Drawing.Size(5, 13)
        Me.ClientSize = New System.Drawing.Size(392, 303)
        Me.Controls.Add(Me.OwnerButton2)
        Me.Controls.Add(Me.OwnerButton1)
        Me.Controls.Add(Me.TextBox1)
        Me.Controls.Add(Me.ListBox1)
        Me.Name = "StringListEditor"
        Me.Text = "String List Editor"
        Me.ResumeLayout(False)

    End Sub

End Class
