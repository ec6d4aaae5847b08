Partial Public Class ExtractOptions
    Inherits System.Windows.Forms.Form

    Friend WithEvents checkBox1 As XPCommonControls.OwnerCheckbox
    Friend WithEvents label1 As System.Windows.Forms.Label
    Friend WithEvents textBox1 As XPCommonControls.XPTextBox
    Friend WithEvents btnBrowse As XPCommonControls.OwnerButton
    Friend WithEvents btnOK As XPCommonControls.OwnerButton
    Friend WithEvents saveFileDialog1 As System.Windows.Forms.SaveFileDialog

    Private Sub InitializeComponent()
        Me.checkBox1 = New XPCommonControls.OwnerCheckbox
        Me.label1 = New System.Windows.Forms.Label
        Me.textBox1 = New XPCommonControls.XPTextBox
        Me.btnBrowse = New XPCommonControls.OwnerButton
        Me.btnOK = New XPCommonControls.OwnerButton
        Me.saveFileDialog1 = New System.Windows.Forms.SaveFileDialog
        Me.SuspendLayout()
        '
        'checkBox1
        '
        Me.checkBox1.Location = New System.Drawing.Point(8, 8)
        Me.checkBox1.Name = "checkBox1"
        Me.checkBox1.Size = New System.Drawing.Size(272, 20)
        Me.checkBox1.TabIndex = 0
        Me.checkBox1.Text = "Overwrite tags that already exist"
        '
        'label1
        '
        Me.label1.Location = New System.Drawing.Point(8, 36)
        Me.label1.Name = "label1"
        Me.label1.Size = New System.Drawing.Size(272, 16)
        Me.label1.TabIndex = 1
        Me.label1.Text = "List the extracted tags in (optional):"
        '
        'textBox1
        '
        Me.textBox1.Location = New System.Drawing.Point(8, 56)
        Me.textBox1.Name = "textBox1"
        Me.textBox1.Size = New System.Drawing.Size(240, 20)
        Me.textBox1.TabIndex = 2
        '
        'btnBrowse
        '
        Me.btnBrowse.DrawBorder = True
        Me.btnBrowse.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.btnBrowse.Location = New System.Drawing.Point(256, 56)
        Me.btnBrowse.Name = "btnBrowse"
        Me.btnBrowse.Size = New System.Drawing.Size(24, 20)
        Me.btnBrowse.TabIndex = 3
        Me.btnBrowse.Text = "..."
        '
        'btnOK
        '
        Me.btnOK.DialogResult = System.Windows.Forms.DialogResult.OK
        Me.btnOK.DrawBorder = True
        Me.btnOK.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.btnOK.Location = New System.Drawing.Point(104, 88)
        Me.btnOK.Name = "btnOK"
        Me.btnOK.Size = New System.Drawing.Size(80, 21)
        Me.btnOK.TabIndex = 4
        Me.btnOK.Text = "OK"
        '
        'saveFileDialog1
        '
        Me.saveFileDialog1.Filter = "Text Files (*.txt)|*.txt"
        '
        'ExtractOptions
        '
        Me.AcceptButton = Me.btnOK
        Me.ClientSize = New System.Drawing.Size(288, 118)
        Me.Controls.Add(Me.btnOK)
        Me.Controls.Add(Me.btnBrowse)
        Me.Controls.Add(Me.textBox1)
        Me.Controls.Add(Me.label1)
        Me.Controls.Add(Me.checkBox1)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "ExtractOptions"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "Extraction Options"
        Me.ResumeLayout(False)

    End Sub

End Class
