Partial Class BitmapToTiff
    Inherits System.Windows.Forms.Form

    Friend WithEvents label3 As System.Windows.Forms.Label
    Friend WithEvents label1 As System.Windows.Forms.Label
    Friend WithEvents ownerButton1 As XPCommonControls.OwnerButton
    Friend WithEvents button1 As XPCommonControls.OwnerButton
    Friend WithEvents button2 As XPCommonControls.OwnerButton
    Friend WithEvents textBox1 As XPCommonControls.XPTextBox
    Friend WithEvents textBox2 As XPCommonControls.XPTextBox
    Friend WithEvents label2 As System.Windows.Forms.Label
    Private saveFileDialog1 As System.Windows.Forms.SaveFileDialog
    Private openFileDialog1 As System.Windows.Forms.OpenFileDialog

    ''' <summary>
    ''' Required method for Designer support - do not modify
    ''' the contents of this method with the code editor.
    ''' </summary>
    Private Sub InitializeComponent()
        Me.openFileDialog1 = New System.Windows.Forms.OpenFileDialog
        Me.textBox2 = New XPCommonControls.XPTextBox
        Me.saveFileDialog1 = New System.Windows.Forms.SaveFileDialog
        Me.textBox1 = New XPCommonControls.XPTextBox
        Me.button2 = New XPCommonControls.OwnerButton
        Me.button1 = New XPCommonControls.OwnerButton
        Me.ownerButton1 = New XPCommonControls.OwnerButton
        Me.label1 = New System.Windows.Forms.Label
        Me.label2 = New System.Windows.Forms.Label
        Me.label3 = New System.Windows.Forms.Label
        Me.SuspendLayout()
        '
        'openFileDialog1
        '
        Me.openFileDialog1.Filter = "Bitmap Tags (*.bitmap)|*.bitmap|All Files (*.*)|*.*"
        '
        'textBox2
        '
        Me.textBox2.Anchor = CType((System.Windows.Forms.AnchorStyles.Left Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.textBox2.BorderColor = System.Drawing.SystemColors.ControlDark
        Me.textBox2.Location = New System.Drawing.Point(56, 80)
        Me.textBox2.Name = "textBox2"
        Me.textBox2.Size = New System.Drawing.Size(110, 20)
        Me.textBox2.TabIndex = 18
        Me.textBox2.Text = ""
        '
        'saveFileDialog1
        '
        Me.saveFileDialog1.Filter = "Tagged Image Format (*.tiff)|*.tiff"
        '
        'textBox1
        '
        Me.textBox1.Anchor = CType((System.Windows.Forms.AnchorStyles.Left Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.textBox1.BorderColor = System.Drawing.SystemColors.ControlDark
        Me.textBox1.Location = New System.Drawing.Point(56, 51)
        Me.textBox1.Name = "textBox1"
        Me.textBox1.Size = New System.Drawing.Size(110, 20)
        Me.textBox1.TabIndex = 15
        Me.textBox1.Text = ""
        '
        'button2
        '
        Me.button2.Anchor = System.Windows.Forms.AnchorStyles.Right
        Me.button2.DrawBorder = True
        Me.button2.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.button2.Location = New System.Drawing.Point(174, 80)
        Me.button2.Name = "button2"
        Me.button2.Size = New System.Drawing.Size(32, 22)
        Me.button2.TabIndex = 19
        Me.button2.Text = "..."
        '
        'button1
        '
        Me.button1.Anchor = System.Windows.Forms.AnchorStyles.Right
        Me.button1.DrawBorder = True
        Me.button1.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.button1.Location = New System.Drawing.Point(174, 51)
        Me.button1.Name = "button1"
        Me.button1.Size = New System.Drawing.Size(32, 21)
        Me.button1.TabIndex = 16
        Me.button1.Text = "..."
        '
        'ownerButton1
        '
        Me.ownerButton1.Anchor = System.Windows.Forms.AnchorStyles.None
        Me.ownerButton1.DrawBorder = True
        Me.ownerButton1.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.ownerButton1.Location = New System.Drawing.Point(71, 110)
        Me.ownerButton1.Name = "ownerButton1"
        Me.ownerButton1.Size = New System.Drawing.Size(75, 21)
        Me.ownerButton1.TabIndex = 21
        Me.ownerButton1.Text = "Convert"
        '
        'label1
        '
        Me.label1.Anchor = CType((System.Windows.Forms.AnchorStyles.Left Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.label1.Location = New System.Drawing.Point(8, 13)
        Me.label1.Name = "label1"
        Me.label1.Size = New System.Drawing.Size(200, 30)
        Me.label1.TabIndex = 9
        Me.label1.Text = "This utility will take in a bitmap tag and extract the compressed tiff data"
        '
        'label2
        '
        Me.label2.Anchor = System.Windows.Forms.AnchorStyles.Left
        Me.label2.BackColor = System.Drawing.Color.Transparent
        Me.label2.Location = New System.Drawing.Point(8, 51)
        Me.label2.Name = "label2"
        Me.label2.Size = New System.Drawing.Size(48, 19)
        Me.label2.TabIndex = 17
        Me.label2.Text = "Bitmap:"
        '
        'label3
        '
        Me.label3.Anchor = System.Windows.Forms.AnchorStyles.Left
        Me.label3.BackColor = System.Drawing.Color.Transparent
        Me.label3.Location = New System.Drawing.Point(8, 80)
        Me.label3.Name = "label3"
        Me.label3.Size = New System.Drawing.Size(48, 20)
        Me.label3.TabIndex = 20
        Me.label3.Text = "Tiff:"
        '
        'BitmapToTiff
        '
        Me.AutoScaleBaseSize = New System.Drawing.Size(5, 13)
        Me.AutoScroll = True
        Me.ClientSize = New System.Drawing.Size(216, 142)
        Me.Controls.Add(Me.ownerButton1)
        Me.Controls.Add(Me.label3)
        Me.Controls.Add(Me.button2)
        Me.Controls.Add(Me.textBox2)
        Me.Controls.Add(Me.label2)
        Me.Controls.Add(Me.button1)
        Me.Controls.Add(Me.textBox1)
        Me.Controls.Add(Me.label1)
        Me.MinimumSize = New System.Drawing.Size(224, 176)
        Me.Name = "BitmapToTiff"
        Me.Text = "Bitmap To Tiff"
        Me.TopMost = True
        Me.ResumeLayout(False)

    End Sub
End Class
