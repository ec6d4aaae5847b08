Partial Public Class Warning
    Inherits System.Windows.Forms.Form

    Friend WithEvents label1 As System.Windows.Forms.Label
    Friend WithEvents btnYes As XPCommonControls.OwnerButton
    Friend WithEvents btnNo As XPCommonControls.OwnerButton

    Private Sub InitializeComponent()
        Me.label1 = New System.Windows.Forms.Label
        Me.btnYes = New XPCommonControls.OwnerButton
        Me.btnNo = New XPCommonControls.OwnerButton
        Me.SuspendLayout()
        '
        'label1
        '
        Me.label1.Location = New System.Drawing.Point(8, 8)
        Me.label1.Name = "label1"
        Me.label1.Size = New System.Drawing.Size(320, 64)
        Me.label1.TabIndex = 0
        '
        'btnYes
        '
        Me.btnYes.DialogResult = System.Windows.Forms.DialogResult.Yes
        Me.btnYes.DrawBorder = True
        Me.btnYes.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.btnYes.Location = New System.Drawing.Point(88, 80)
        Me.btnYes.Name = "btnYes"
        Me.btnYes.Size = New System.Drawing.Size(75, 21)
        Me.btnYes.TabIndex = 1
        Me.btnYes.Text = "Yes"
        '
        'btnNo
        '
        Me.btnNo.DialogResult = System.Windows.Forms.DialogResult.No
        Me.btnNo.DrawBorder = True
        Me.btnNo.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.btnNo.Location = New System.Drawing.Point(176, 80)
        Me.btnNo.Name = "btnNo"
        Me.btnNo.Size = New System.Drawing.Size(75, 21)
        Me.btnNo.TabIndex = 2
        Me.btnNo.Text = "No"
        '
        'Warning
        '
        Me.AcceptButton = Me.btnYes
        Me.CancelButton = Me.btnNo
        Me.ClientSize = New System.Drawing.Size(336, 110)
        Me.Controls.Add(Me.btnNo)
        Me.Controls.Add(Me.btnYes)
        Me.Controls.Add(Me.label1)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "Warning"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "Warning"
        Me.ResumeLayout(False)

    End Sub

End Class
