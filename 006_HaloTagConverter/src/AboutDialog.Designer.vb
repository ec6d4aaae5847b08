Option Explicit On 
Option Strict On
Partial Class AboutDialog
    Inherits System.Windows.Forms.Form

    Friend WithEvents ownerButton1 As XPCommonControls.OwnerButton
    Friend WithEvents RichTextBox1 As System.Windows.Forms.RichTextBox
    Private Sub InitializeComponent()
        Me.ownerButton1 = New XPCommonControls.OwnerButton
        Me.RichTextBox1 = New System.Windows.Forms.RichTextBox
        Me.SuspendLayout()
        '
        'ownerButton1
        '
        Me.ownerButton1.Anchor = System.Windows.Forms.AnchorStyles.Bottom
        Me.ownerButton1.BackColor = System.Drawing.Color.Gray
        Me.ownerButton1.BorderColor = System.Drawing.Color.DarkGray
        Me.ownerButton1.CustomRenderer = True
        Me.ownerButton1.DialogResult = System.Windows.Forms.DialogResult.OK
        Me.ownerButton1.DrawBorder = True
        Me.ownerButton1.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.ownerButton1.ForeColor = System.Drawing.Color.Black
        Me.ownerButton1.HighlightColor = System.Drawing.Color.Chocolate
        Me.ownerButton1.Location = New System.Drawing.Point(148, 376)
        Me.ownerButton1.Name = "ownerButton1"
        Me.ownerButton1.Renderer = New TD.SandBar.Office2003Renderer
        Me.ownerButton1.Size = New System.Drawing.Size(75, 24)
        Me.ownerButton1.TabIndex = 41
        Me.ownerButton1.Text = "OK"
        Me.ownerButton1.UsesSandbar = True
        '
        'RichTextBox1
        '
        Me.RichTextBox1.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
                    Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.RichTextBox1.BackColor = System.Drawing.Color.Black
        Me.RichTextBox1.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.RichTextBox1.Cursor = System.Windows.Forms.Cursors.Default
        Me.RichTextBox1.ForeColor = System.Drawing.Color.White
        Me.RichTextBox1.Location = New System.Drawing.Point(0, 0)
        Me.RichTextBox1.Name = "RichTextBox1"
        Me.RichTextBox1.ReadOnly = True
        Me.RichTextBox1.Size = New System.Drawing.Size(370, 368)
        Me.RichTextBox1.TabIndex = 43
        Me.RichTextBox1.Text = ""
        '
        'AboutDialog
        '
        Me.AutoScaleBaseSize = New System.Drawing.Size(5, 13)
        Me.BackColor = System.Drawing.Color.Black
        Me.ClientSize = New System.Drawing.Size(370, 416)
        Me.Controls.Add(Me.ownerButton1)
        Me.Controls.Add(Me.RichTextBox1)
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "AboutDialog"
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = "About HTC"
        Me.ResumeLayout(False)

    End Sub
End Class
