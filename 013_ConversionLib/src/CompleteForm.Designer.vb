Partial Public Class CompleteForm
    Inherits System.Windows.Forms.Form

    'Form overrides dispose to clean up the component list.
    Protected Overloads Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing Then
            If Not (components Is Nothing) Then
                components.Dispose()
            End If
        End If
        MyBase.Dispose(disposing)
    End Sub

    Public WithEvents ExtractionText As System.Windows.Forms.Label
    Friend WithEvents PictureBox1 As System.Windows.Forms.PictureBox
    Friend WithEvents OwnerButton1 As XPCommonControls.OwnerButton

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()
        Dim resources As System.Resources.ResourceManager = New System.Resources.ResourceManager(GetType(CompleteForm))
        Me.ExtractionText = New System.Windows.Forms.Label
        Me.PictureBox1 = New System.Windows.Forms.PictureBox
        Me.OwnerButton1 = New XPCommonControls.OwnerButton
        Me.SuspendLayout()
        '
        'ExtractionText
        '
        Me.ExtractionText.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.ExtractionText.Location = New System.Drawing.Point(48, 8)
        Me.ExtractionText.Name = "ExtractionText"
        Me.ExtractionText.Size = New System.Drawing.Size(232, 16)
        Me.ExtractionText.TabIndex = 0
        Me.ExtractionText.Text = "EXTRACT TIME"
        Me.ExtractionText.TextAlign = System.Drawing.ContentAlignment.TopCenter
        '
        'PictureBox1
        '
        Me.PictureBox1.Image = CType(resources.GetObject("PictureBox1.Image"), System.Drawing.Image)
        Me.PictureBox1.Location = New System.Drawing.Point(16, 12)
        Me.PictureBox1.Name = "PictureBox1"
        Me.PictureBox1.Size = New System.Drawing.Size(32, 32)
        Me.PictureBox1.SizeMode = System.Windows.Forms.PictureBoxSizeMode.AutoSize
        Me.PictureBox1.TabIndex = 1
        Me.PictureBox1.TabStop = False
        '
        'OwnerButton1
        '
        Me.OwnerButton1.DialogResult = System.Windows.Forms.DialogResult.OK
        Me.OwnerButton1.DrawBorder = True
        Me.OwnerButton1.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.OwnerButton1.Location = New System.Drawing.Point(120, 32)
        Me.OwnerButton1.Name = "OwnerButton1"
        Me.OwnerButton1.TabIndex = 2
        Me.OwnerButton1.Text = "OK"
        '
        'CompleteForm
        '
        Me.AutoScaleBaseSize = New System.Drawing.Size(5, 13)
        Me.ClientSize = New System.Drawing.Size(282, 64)
        Me.ControlBox = False
        Me.Controls.Add(Me.OwnerButton1)
        Me.Controls.Add(Me.PictureBox1)
        Me.Controls.Add(Me.ExtractionText)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
        Me.Name = "CompleteForm"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "Extraction Complete"
        Me.ResumeLayout(False)

    End Sub

End Class
