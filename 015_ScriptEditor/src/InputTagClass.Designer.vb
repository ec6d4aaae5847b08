Partial Public Class InputTagClass

	'Form overrides dispose to clean up the component list.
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

	Friend WithEvents TextBox1 As XPCommonControls.XPTextBox
	Friend WithEvents Label1 As System.Windows.Forms.Label
	Friend WithEvents OwnerButton1 As XPCommonControls.OwnerButton
	Friend WithEvents OwnerButton2 As XPCommonControls.OwnerButton
	'NOTE: The following procedure is required by the Windows Form Designer
	'It can be modified using the Windows Form Designer.  
	'Do not modify it using the code editor.
	<System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()
        Me.TextBox1 = New XPCommonControls.XPTextBox
        Me.Label1 = New System.Windows.Forms.Label
        Me.OwnerButton1 = New XPCommonControls.OwnerButton
        Me.OwnerButton2 = New XPCommonControls.OwnerButton
        Me.SuspendLayout()
        '
        'TextBox1
        '
        Me.TextBox1.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top _
                    Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.TextBox1.Location = New System.Drawing.Point(32, 32)
        Me.TextBox1.Name = "TextBox1"
        Me.TextBox1.Size = New System.Drawing.Size(240, 20)
        Me.TextBox1.TabIndex = 0
        Me.TextBox1.Text = ""
        '
        'Label1
        '
        Me.Label1.Location = New System.Drawing.Point(8, 8)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(100, 16)
        Me.Label1.TabIndex = 1
        Me.Label1.Text = "Enter a Tag Class"
        '
        'OwnerButton1
        '
        Me.OwnerButton1.Anchor = System.Windows.Forms.AnchorStyles.Top
        Me.OwnerButton1.DialogResult = System.Windows.Forms.DialogResult.OK
        Me.OwnerButton1.DrawBorder = True
        Me.OwnerButton1.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.OwnerButton1.Location = New System.Drawing.Point(56, 64)
        Me.OwnerButton1.Name = "OwnerButton1"
        Me.OwnerButton1.TabIndex = 2
        Me.OwnerButton1.Text = "OK"
        '
        'OwnerButton2
        '
        Me.OwnerButton2.Anchor = System.Windows.Forms.AnchorStyles.Top
        Me.OwnerButton2.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.OwnerButton2.DrawBorder = True
        Me.OwnerButton2.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.OwnerButton2.Location = New System.Drawing.Point(152, 64)
        Me.OwnerButton2.Name = "OwnerButton2"
        Me.OwnerButton2.TabIndex = 3
        Me.OwnerButton2.Text = "Cancel"
        '
        'InputTagClass
        '
        Me.AutoScaleBaseSize = New System.Drawing.Size(5, 13)
        Me.ClientSize = New System.Drawing.Size(282, 96)
        Me.Controls.Add(Me.OwnerButton2)
        Me.Controls.Add(Me.OwnerButton1)
        Me.Controls.Add(Me.Label1)
        Me.Controls.Add(Me.TextBox1)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "InputTagClass"
        Me.Text = "Enter A Tag Class"
        Me.ResumeLayout(False)

    End Sub

End Class
