Partial Class Options
    Inherits System.Windows.Forms.Form

    Public Sub New()
        MyBase.New()
        InitializeComponent()
    End Sub

    Private Sub InitializeComponent()
        Me.btnOK = New XPCommonControls.OwnerButton
        Me.folderBrowserDialog1 = New System.Windows.Forms.FolderBrowserDialog
        Me.button1 = New XPCommonControls.OwnerButton
        Me.ownerButton2 = New XPCommonControls.OwnerButton
        Me.textBox2 = New XPCommonControls.XPTextBox
        Me.label2 = New System.Windows.Forms.Label
        Me.ownerButton1 = New XPCommonControls.OwnerButton
        Me.textBox1 = New XPCommonControls.XPTextBox
        Me.label1 = New System.Windows.Forms.Label
        Me.OwnerButton3 = New XPCommonControls.OwnerButton
        Me.Label3 = New System.Windows.Forms.Label
        Me.NumericUpDown1 = New System.Windows.Forms.NumericUpDown
        Me.Label4 = New System.Windows.Forms.Label
        CType(Me.NumericUpDown1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'btnOK
        '
        Me.btnOK.Anchor = System.Windows.Forms.AnchorStyles.Bottom
        Me.btnOK.CustomRenderer = True
        Me.btnOK.DrawBorder = True
        Me.btnOK.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.btnOK.Location = New System.Drawing.Point(84, 144)
        Me.btnOK.Name = "btnOK"
        Me.btnOK.Renderer = New TD.SandBar.Office2002Renderer
        Me.btnOK.Size = New System.Drawing.Size(80, 21)
        Me.btnOK.TabIndex = 5
        Me.btnOK.Text = "OK"
        Me.btnOK.UsesSandbar = True
        '
        'folderBrowserDialog1
        '
        Me.folderBrowserDialog1.Description = "Select your default Tags folder"
        '
        'button1
        '
        Me.button1.Anchor = System.Windows.Forms.AnchorStyles.Bottom
        Me.button1.CustomRenderer = True
        Me.button1.DrawBorder = True
        Me.button1.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.button1.Location = New System.Drawing.Point(172, 144)
        Me.button1.Name = "button1"
        Me.button1.Renderer = New TD.SandBar.Office2002Renderer
        Me.button1.Size = New System.Drawing.Size(80, 21)
        Me.button1.TabIndex = 6
        Me.button1.Text = "Cancel"
        Me.button1.UsesSandbar = True
        '
        'ownerButton2
        '
        Me.ownerButton2.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.ownerButton2.BackColor = System.Drawing.SystemColors.Control
        Me.ownerButton2.CustomRenderer = True
        Me.ownerButton2.DrawBorder = True
        Me.ownerButton2.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.ownerButton2.Location = New System.Drawing.Point(232, 80)
        Me.ownerButton2.Name = "ownerButton2"
        Me.ownerButton2.Renderer = New TD.SandBar.Office2002Renderer
        Me.ownerButton2.Size = New System.Drawing.Size(20, 20)
        Me.ownerButton2.TabIndex = 15
        Me.ownerButton2.Text = "..."
        Me.ownerButton2.UsesSandbar = True
        '
        'textBox2
        '
        Me.textBox2.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.textBox2.BorderColor = System.Drawing.SystemColors.ControlDark
        Me.textBox2.Location = New System.Drawing.Point(32, 80)
        Me.textBox2.Name = "textBox2"
        Me.textBox2.Size = New System.Drawing.Size(192, 20)
        Me.textBox2.TabIndex = 14
        '
        'label2
        '
        Me.label2.BackColor = System.Drawing.Color.Transparent
        Me.label2.Location = New System.Drawing.Point(8, 64)
        Me.label2.Name = "label2"
        Me.label2.Size = New System.Drawing.Size(120, 21)
        Me.label2.TabIndex = 13
        Me.label2.Text = "Default Maps Directory"
        '
        'ownerButton1
        '
        Me.ownerButton1.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.ownerButton1.BackColor = System.Drawing.SystemColors.Control
        Me.ownerButton1.CustomRenderer = True
        Me.ownerButton1.DrawBorder = True
        Me.ownerButton1.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.ownerButton1.Location = New System.Drawing.Point(232, 32)
        Me.ownerButton1.Name = "ownerButton1"
        Me.ownerButton1.Renderer = New TD.SandBar.Office2002Renderer
        Me.ownerButton1.Size = New System.Drawing.Size(20, 20)
        Me.ownerButton1.TabIndex = 12
        Me.ownerButton1.Text = "..."
        Me.ownerButton1.UsesSandbar = True
        '
        'textBox1
        '
        Me.textBox1.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.textBox1.BorderColor = System.Drawing.SystemColors.ControlDark
        Me.textBox1.Location = New System.Drawing.Point(32, 32)
        Me.textBox1.Name = "textBox1"
        Me.textBox1.Size = New System.Drawing.Size(192, 20)
        Me.textBox1.TabIndex = 11
        '
        'label1
        '
        Me.label1.BackColor = System.Drawing.Color.Transparent
        Me.label1.Location = New System.Drawing.Point(8, 8)
        Me.label1.Name = "label1"
        Me.label1.Size = New System.Drawing.Size(120, 21)
        Me.label1.TabIndex = 10
        Me.label1.Text = "Default Tags Directory"
        '
        'OwnerButton3
        '
        Me.OwnerButton3.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.OwnerButton3.CustomRenderer = True
        Me.OwnerButton3.DrawBorder = True
        Me.OwnerButton3.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.OwnerButton3.Location = New System.Drawing.Point(264, 32)
        Me.OwnerButton3.Name = "OwnerButton3"
        Me.OwnerButton3.Renderer = New TD.SandBar.Office2002Renderer
        Me.OwnerButton3.Size = New System.Drawing.Size(56, 72)
        Me.OwnerButton3.TabIndex = 16
        Me.OwnerButton3.Text = "Use Registry Settings"
        Me.OwnerButton3.UsesSandbar = True
        '
        'Label3
        '
        Me.Label3.BackColor = System.Drawing.Color.Transparent
        Me.Label3.Location = New System.Drawing.Point(0, 112)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(56, 21)
        Me.Label3.TabIndex = 17
        Me.Label3.Text = "Display..."
        Me.Label3.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'NumericUpDown1
        '
        Me.NumericUpDown1.Location = New System.Drawing.Point(64, 112)
        Me.NumericUpDown1.Maximum = New Decimal(New Integer() {10, 0, 0, 0})
        Me.NumericUpDown1.Name = "NumericUpDown1"
        Me.NumericUpDown1.Size = New System.Drawing.Size(40, 20)
        Me.NumericUpDown1.TabIndex = 18
        Me.NumericUpDown1.Value = New Decimal(New Integer() {4, 0, 0, 0})
        '
        'Label4
        '
        Me.Label4.BackColor = System.Drawing.Color.Transparent
        Me.Label4.Location = New System.Drawing.Point(112, 112)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(152, 21)
        Me.Label4.TabIndex = 19
        Me.Label4.Text = "Most Recently opened maps"
        Me.Label4.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'Options
        '
        Me.AutoScaleBaseSize = New System.Drawing.Size(5, 13)
        Me.ClientSize = New System.Drawing.Size(330, 176)
        Me.Controls.Add(Me.Label4)
        Me.Controls.Add(Me.NumericUpDown1)
        Me.Controls.Add(Me.Label3)
        Me.Controls.Add(Me.OwnerButton3)
        Me.Controls.Add(Me.ownerButton2)
        Me.Controls.Add(Me.textBox2)
        Me.Controls.Add(Me.textBox1)
        Me.Controls.Add(Me.label2)
        Me.Controls.Add(Me.ownerButton1)
        Me.Controls.Add(Me.label1)
        Me.Controls.Add(Me.button1)
        Me.Controls.Add(Me.btnOK)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.MinimumSize = New System.Drawing.Size(312, 168)
        Me.Name = "Options"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = "Options"
        CType(Me.NumericUpDown1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents button1 As XPCommonControls.OwnerButton
    Friend WithEvents folderBrowserDialog1 As System.Windows.Forms.FolderBrowserDialog
    Friend WithEvents btnOK As XPCommonControls.OwnerButton
    Friend WithEvents ownerButton2 As XPCommonControls.OwnerButton
    Friend WithEvents textBox2 As XPCommonControls.XPTextBox
    Friend WithEvents label2 As System.Windows.Forms.Label
    Friend WithEvents ownerButton1 As XPCommonControls.OwnerButton
    Friend WithEvents textBox1 As XPCommonControls.XPTextBox
    Friend WithEvents label1 As System.Windows.Forms.Label
    Friend WithEvents OwnerButton3 As XPCommonControls.OwnerButton
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents NumericUpDown1 As System.Windows.Forms.NumericUpDown
    Friend WithEvents Label4 As System.Windows.Forms.Label
End Class
