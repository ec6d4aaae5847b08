Partial Public Class Alternative
    Inherits System.Windows.Forms.Form

    Friend WithEvents listBox1 As System.Windows.Forms.ListBox
    Friend WithEvents label1 As System.Windows.Forms.Label
    Friend WithEvents btnOK As XPCommonControls.OwnerButton

    Private Sub InitializeComponent()
        Me.btnOK = New XPCommonControls.OwnerButton
        Me.listBox1 = New System.Windows.Forms.ListBox
        Me.label1 = New System.Windows.Forms.Label
        Me.SuspendLayout()
        '
        'btnOK
        '
        Me.btnOK.Anchor = System.Windows.Forms.AnchorStyles.Bottom
        Me.btnOK.DrawBorder = True
        Me.btnOK.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.btnOK.Location = New System.Drawing.Point(104, 223)
        Me.btnOK.Name = "btnOK"
        Me.btnOK.Size = New System.Drawing.Size(80, 21)
        Me.btnOK.TabIndex = 2
        Me.btnOK.Text = "OK"
        '
        'listBox1
        '
        Me.listBox1.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.listBox1.Items.AddRange(New Object() {"Default"})
        Me.listBox1.Location = New System.Drawing.Point(8, 32)
        Me.listBox1.Name = "listBox1"
        Me.listBox1.Size = New System.Drawing.Size(272, 186)
        Me.listBox1.TabIndex = 9
        '
        'label1
        '
        Me.label1.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.label1.BackColor = System.Drawing.Color.Transparent
        Me.label1.Location = New System.Drawing.Point(8, 8)
        Me.label1.Name = "label1"
        Me.label1.Size = New System.Drawing.Size(272, 22)
        Me.label1.TabIndex = 8
        Me.label1.Text = "These scripts may be used for tags of type '****':"
        '
        'Alternative
        '
        Me.AutoScaleBaseSize = New System.Drawing.Size(5, 13)
        Me.ClientSize = New System.Drawing.Size(288, 250)
        Me.Controls.Add(Me.listBox1)
        Me.Controls.Add(Me.label1)
        Me.Controls.Add(Me.btnOK)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.SizableToolWindow
        Me.Name = "Alternative"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "Alternative Scripts"
        Me.ResumeLayout(False)

    End Sub

End Class
