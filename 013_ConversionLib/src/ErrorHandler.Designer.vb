Partial Public Class ErrorHandler
    Inherits System.Windows.Forms.Form

    Friend WithEvents label3 As System.Windows.Forms.Label
    Friend WithEvents tagType As XPCommonControls.XPTextBox
    Friend WithEvents ErrorType As System.Windows.Forms.Label
    Friend WithEvents ErrorDescription As System.Windows.Forms.RichTextBox
    Friend WithEvents VisualStyleProvider1 As Skybound.VisualStyles.VisualStyleProvider
    Private label2 As System.Windows.Forms.Label
    Private label1 As System.Windows.Forms.Label
    Private pictureBox1 As System.Windows.Forms.PictureBox
    Private OKButton As XPCommonControls.OwnerButton
    Private TagName As XPCommonControls.XPTextBox

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    Private Sub InitializeComponent()
        Dim resources As System.Resources.ResourceManager = New System.Resources.ResourceManager(GetType(ErrorHandler))
        Me.TagName = New XPCommonControls.XPTextBox
        Me.label2 = New System.Windows.Forms.Label
        Me.label1 = New System.Windows.Forms.Label
        Me.pictureBox1 = New System.Windows.Forms.PictureBox
        Me.OKButton = New XPCommonControls.OwnerButton
        Me.label3 = New System.Windows.Forms.Label
        Me.tagType = New XPCommonControls.XPTextBox
        Me.ErrorType = New System.Windows.Forms.Label
        Me.ErrorDescription = New System.Windows.Forms.RichTextBox
        Me.VisualStyleProvider1 = New Skybound.VisualStyles.VisualStyleProvider
        Me.SuspendLayout()
        '
        'TagName
        '
        Me.TagName.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.TagName.BackColor = System.Drawing.SystemColors.Window
        Me.TagName.BorderColor = System.Drawing.SystemColors.ControlDark
        Me.TagName.Location = New System.Drawing.Point(72, 56)
        Me.TagName.Name = "TagName"
        Me.TagName.ReadOnly = True
        Me.TagName.Size = New System.Drawing.Size(322, 20)
        Me.TagName.TabIndex = 5
        Me.TagName.Text = ""
        Me.VisualStyleProvider1.SetVisualStyleSupport(Me.TagName, False)
        '
        'label2
        '
        Me.label2.BackColor = System.Drawing.Color.Transparent
        Me.label2.Location = New System.Drawing.Point(16, 56)
        Me.label2.Name = "label2"
        Me.label2.Size = New System.Drawing.Size(56, 21)
        Me.label2.TabIndex = 6
        Me.label2.Text = "Filename:"
        Me.VisualStyleProvider1.SetVisualStyleSupport(Me.label2, True)
        '
        'label1
        '
        Me.label1.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.label1.BackColor = System.Drawing.Color.Transparent
        Me.label1.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.label1.Location = New System.Drawing.Point(56, 8)
        Me.label1.Name = "label1"
        Me.label1.Size = New System.Drawing.Size(338, 40)
        Me.label1.TabIndex = 4
        Me.label1.Text = "An error occured trying to extract the following tag:"
        Me.VisualStyleProvider1.SetVisualStyleSupport(Me.label1, True)
        '
        'pictureBox1
        '
        Me.pictureBox1.BackColor = System.Drawing.Color.Transparent
        Me.pictureBox1.Image = CType(resources.GetObject("pictureBox1.Image"), System.Drawing.Image)
        Me.pictureBox1.Location = New System.Drawing.Point(8, 8)
        Me.pictureBox1.Name = "pictureBox1"
        Me.pictureBox1.Size = New System.Drawing.Size(32, 32)
        Me.pictureBox1.SizeMode = System.Windows.Forms.PictureBoxSizeMode.AutoSize
        Me.pictureBox1.TabIndex = 2
        Me.pictureBox1.TabStop = False
        Me.VisualStyleProvider1.SetVisualStyleSupport(Me.pictureBox1, True)
        '
        'OKButton
        '
        Me.OKButton.Anchor = System.Windows.Forms.AnchorStyles.Bottom
        Me.OKButton.DialogResult = System.Windows.Forms.DialogResult.OK
        Me.OKButton.DrawBorder = True
        Me.OKButton.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.OKButton.Location = New System.Drawing.Point(169, 368)
        Me.OKButton.Name = "OKButton"
        Me.OKButton.Size = New System.Drawing.Size(75, 21)
        Me.OKButton.TabIndex = 5
        Me.OKButton.Text = "OK"
        Me.VisualStyleProvider1.SetVisualStyleSupport(Me.OKButton, False)
        '
        'label3
        '
        Me.label3.BackColor = System.Drawing.Color.Transparent
        Me.label3.Location = New System.Drawing.Point(16, 88)
        Me.label3.Name = "label3"
        Me.label3.Size = New System.Drawing.Size(56, 22)
        Me.label3.TabIndex = 18
        Me.label3.Text = "Tag Type:"
        Me.VisualStyleProvider1.SetVisualStyleSupport(Me.label3, True)
        '
        'tagType
        '
        Me.tagType.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.tagType.BackColor = System.Drawing.SystemColors.Window
        Me.tagType.BorderColor = System.Drawing.SystemColors.ControlDark
        Me.tagType.Location = New System.Drawing.Point(72, 88)
        Me.tagType.Name = "tagType"
        Me.tagType.ReadOnly = True
        Me.tagType.Size = New System.Drawing.Size(322, 20)
        Me.tagType.TabIndex = 17
        Me.tagType.Text = ""
        Me.VisualStyleProvider1.SetVisualStyleSupport(Me.tagType, False)
        '
        'ErrorType
        '
        Me.ErrorType.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.ErrorType.Location = New System.Drawing.Point(8, 128)
        Me.ErrorType.Name = "ErrorType"
        Me.ErrorType.Size = New System.Drawing.Size(394, 52)
        Me.ErrorType.TabIndex = 15
        Me.VisualStyleProvider1.SetVisualStyleSupport(Me.ErrorType, True)
        '
        'ErrorDescription
        '
        Me.ErrorDescription.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.ErrorDescription.BackColor = System.Drawing.SystemColors.Control
        Me.ErrorDescription.Location = New System.Drawing.Point(8, 184)
        Me.ErrorDescription.Name = "ErrorDescription"
        Me.ErrorDescription.ReadOnly = True
        Me.ErrorDescription.Size = New System.Drawing.Size(394, 176)
        Me.ErrorDescription.TabIndex = 19
        Me.ErrorDescription.Text = ""
        '
        'ErrorHandler
        '
        Me.AutoScaleBaseSize = New System.Drawing.Size(5, 13)
        Me.ClientSize = New System.Drawing.Size(410, 398)
        Me.Controls.Add(Me.ErrorDescription)
        Me.Controls.Add(Me.label3)
        Me.Controls.Add(Me.tagType)
        Me.Controls.Add(Me.ErrorType)
        Me.Controls.Add(Me.OKButton)
        Me.Controls.Add(Me.pictureBox1)
        Me.Controls.Add(Me.label1)
        Me.Controls.Add(Me.TagName)
        Me.Controls.Add(Me.label2)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.MaximizeBox = False
        Me.MinimumSize = New System.Drawing.Size(288, 344)
        Me.Name = "ErrorHandler"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "Error"
        Me.ResumeLayout(False)

    End Sub

End Class
