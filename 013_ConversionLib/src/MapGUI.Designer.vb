Partial Class MapGUI
    Inherits System.Windows.Forms.UserControl

    Friend WithEvents folderBrowserDialog1 As System.Windows.Forms.FolderBrowserDialog
    Friend WithEvents saveFileDialog As System.Windows.Forms.SaveFileDialog
    Friend WithEvents VisualStyleProvider1 As Skybound.VisualStyles.VisualStyleProvider
    Friend WithEvents progressBar1 As System.Windows.Forms.ProgressBar
    Friend WithEvents ownerButton5 As XPCommonControls.OwnerButton
    Friend WithEvents ownerButton3 As XPCommonControls.OwnerButton
    Friend WithEvents label2 As System.Windows.Forms.Label
    Friend WithEvents ownerButton4 As XPCommonControls.OwnerButton
    Friend WithEvents label3 As System.Windows.Forms.Label
    Friend WithEvents txtMetaOffset As XPCommonControls.XPTextBox
    Friend WithEvents label4 As System.Windows.Forms.Label
    Friend WithEvents lblID As XPCommonControls.XPTextBox
    Friend WithEvents cTag1 As XPCommonControls.XPTextBox
    Friend WithEvents Ctag2 As XPCommonControls.XPTextBox
    Friend WithEvents lblMetaSize As XPCommonControls.XPTextBox
    Friend WithEvents txtFilename As XPCommonControls.XPTextBox
    Friend WithEvents label5 As System.Windows.Forms.Label
    Friend WithEvents cTag3 As XPCommonControls.XPTextBox
    Friend WithEvents textBox4 As XPCommonControls.XPTextBox
    Friend WithEvents label1 As System.Windows.Forms.Label
    Friend WithEvents OwnerButton6 As XPCommonControls.OwnerButton
    Friend WithEvents OwnerButton7 As XPCommonControls.OwnerButton
    Friend WithEvents OwnerCheckbox1 As XPCommonControls.OwnerCheckbox
    Friend WithEvents OwnerButton8 As XPCommonControls.OwnerButton
    Friend WithEvents label6 As System.Windows.Forms.Label
    Friend WithEvents OfficePanel1 As XPCommonControls.OfficePanel
    Friend WithEvents OfficePanel2 As XPCommonControls.OfficePanel
    Friend WithEvents checkBox1 As XPCommonControls.OwnerCheckbox

    <System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()
        Dim resources As System.Resources.ResourceManager = New System.Resources.ResourceManager(GetType(MapGUI))
        Me.saveFileDialog = New System.Windows.Forms.SaveFileDialog
        Me.folderBrowserDialog1 = New System.Windows.Forms.FolderBrowserDialog
        Me.VisualStyleProvider1 = New Skybound.VisualStyles.VisualStyleProvider
        Me.OfficePanel1 = New XPCommonControls.OfficePanel
        Me.checkBox1 = New XPCommonControls.OwnerCheckbox
        Me.OwnerCheckbox1 = New XPCommonControls.OwnerCheckbox
        Me.OwnerButton8 = New XPCommonControls.OwnerButton
        Me.OwnerButton7 = New XPCommonControls.OwnerButton
        Me.OwnerButton6 = New XPCommonControls.OwnerButton
        Me.OfficePanel2 = New XPCommonControls.OfficePanel
        Me.label1 = New System.Windows.Forms.Label
        Me.Ctag2 = New XPCommonControls.XPTextBox
        Me.label2 = New System.Windows.Forms.Label
        Me.label3 = New System.Windows.Forms.Label
        Me.ownerButton5 = New XPCommonControls.OwnerButton
        Me.ownerButton3 = New XPCommonControls.OwnerButton
        Me.ownerButton4 = New XPCommonControls.OwnerButton
        Me.txtFilename = New XPCommonControls.XPTextBox
        Me.label5 = New System.Windows.Forms.Label
        Me.txtMetaOffset = New XPCommonControls.XPTextBox
        Me.label4 = New System.Windows.Forms.Label
        Me.lblID = New XPCommonControls.XPTextBox
        Me.cTag1 = New XPCommonControls.XPTextBox
        Me.lblMetaSize = New XPCommonControls.XPTextBox
        Me.cTag3 = New XPCommonControls.XPTextBox
        Me.label6 = New System.Windows.Forms.Label
        Me.textBox4 = New XPCommonControls.XPTextBox
        Me.progressBar1 = New System.Windows.Forms.ProgressBar
        Me.OfficePanel1.SuspendLayout()
        Me.OfficePanel2.SuspendLayout()
        Me.SuspendLayout()
        '
        'folderBrowserDialog1
        '
        Me.folderBrowserDialog1.Description = "Select your tags folder for halo custom edition"
        '
        'OfficePanel1
        '
        Me.OfficePanel1.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.OfficePanel1.Controls.Add(Me.checkBox1)
        Me.OfficePanel1.Controls.Add(Me.OwnerCheckbox1)
        Me.OfficePanel1.Controls.Add(Me.OwnerButton8)
        Me.OfficePanel1.Controls.Add(Me.OwnerButton7)
        Me.OfficePanel1.Controls.Add(Me.OwnerButton6)
        Me.OfficePanel1.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.OfficePanel1.Location = New System.Drawing.Point(8, 232)
        Me.OfficePanel1.Name = "OfficePanel1"
        Me.OfficePanel1.Size = New System.Drawing.Size(256, 96)
        Me.OfficePanel1.TabIndex = 311
        Me.OfficePanel1.Title = "Tools"
        Me.VisualStyleProvider1.SetVisualStyleSupport(Me.OfficePanel1, True)
        '
        'checkBox1
        '
        Me.checkBox1.AutoCheck = False
        Me.checkBox1.BackColor = System.Drawing.Color.Transparent
        Me.checkBox1.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.checkBox1.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.checkBox1.Location = New System.Drawing.Point(104, 0)
        Me.checkBox1.Name = "checkBox1"
        Me.checkBox1.Size = New System.Drawing.Size(136, 16)
        Me.checkBox1.TabIndex = 307
        Me.checkBox1.Text = "Supported Tag"
        Me.VisualStyleProvider1.SetVisualStyleSupport(Me.checkBox1, False)
        '
        'OwnerCheckbox1
        '
        Me.OwnerCheckbox1.BackColor = System.Drawing.Color.Transparent
        Me.OwnerCheckbox1.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.OwnerCheckbox1.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.OwnerCheckbox1.Location = New System.Drawing.Point(96, 24)
        Me.OwnerCheckbox1.Name = "OwnerCheckbox1"
        Me.OwnerCheckbox1.Size = New System.Drawing.Size(80, 16)
        Me.OwnerCheckbox1.TabIndex = 270
        Me.OwnerCheckbox1.Text = "Recursive"
        Me.VisualStyleProvider1.SetVisualStyleSupport(Me.OwnerCheckbox1, False)
        '
        'OwnerButton8
        '
        Me.OwnerButton8.BackColor = System.Drawing.Color.Transparent
        Me.OwnerButton8.DrawBorder = True
        Me.OwnerButton8.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.OwnerButton8.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.OwnerButton8.Location = New System.Drawing.Point(8, 24)
        Me.OwnerButton8.Name = "OwnerButton8"
        Me.OwnerButton8.Pressed = False
        Me.OwnerButton8.Renderer = New TD.SandBar.Office2003Renderer
        Me.OwnerButton8.TabIndex = 266
        Me.OwnerButton8.Text = "Quick Extract"
        Me.OwnerButton8.UsesSandbar = True
        Me.VisualStyleProvider1.SetVisualStyleSupport(Me.OwnerButton8, False)
        '
        'OwnerButton7
        '
        Me.OwnerButton7.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.OwnerButton7.BackColor = System.Drawing.Color.Transparent
        Me.OwnerButton7.DrawBorder = True
        Me.OwnerButton7.Enabled = False
        Me.OwnerButton7.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.OwnerButton7.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.OwnerButton7.Location = New System.Drawing.Point(48, 56)
        Me.OwnerButton7.Name = "OwnerButton7"
        Me.OwnerButton7.Pressed = False
        Me.OwnerButton7.Renderer = New TD.SandBar.Office2003Renderer
        Me.OwnerButton7.Size = New System.Drawing.Size(96, 32)
        Me.OwnerButton7.TabIndex = 271
        Me.OwnerButton7.Text = "Send To String List Editor"
        Me.OwnerButton7.UsesSandbar = True
        Me.VisualStyleProvider1.SetVisualStyleSupport(Me.OwnerButton7, False)
        '
        'OwnerButton6
        '
        Me.OwnerButton6.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.OwnerButton6.BackColor = System.Drawing.Color.Transparent
        Me.OwnerButton6.DrawBorder = True
        Me.OwnerButton6.Enabled = False
        Me.OwnerButton6.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.OwnerButton6.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.OwnerButton6.Location = New System.Drawing.Point(152, 64)
        Me.OwnerButton6.Name = "OwnerButton6"
        Me.OwnerButton6.Pressed = False
        Me.OwnerButton6.Renderer = New TD.SandBar.Office2003Renderer
        Me.OwnerButton6.Size = New System.Drawing.Size(96, 24)
        Me.OwnerButton6.TabIndex = 272
        Me.OwnerButton6.Text = "View Bitmaps"
        Me.OwnerButton6.UsesSandbar = True
        Me.VisualStyleProvider1.SetVisualStyleSupport(Me.OwnerButton6, False)
        '
        'OfficePanel2
        '
        Me.OfficePanel2.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.OfficePanel2.Controls.Add(Me.label1)
        Me.OfficePanel2.Controls.Add(Me.Ctag2)
        Me.OfficePanel2.Controls.Add(Me.label2)
        Me.OfficePanel2.Controls.Add(Me.label3)
        Me.OfficePanel2.Controls.Add(Me.ownerButton5)
        Me.OfficePanel2.Controls.Add(Me.ownerButton3)
        Me.OfficePanel2.Controls.Add(Me.ownerButton4)
        Me.OfficePanel2.Controls.Add(Me.txtFilename)
        Me.OfficePanel2.Controls.Add(Me.label5)
        Me.OfficePanel2.Controls.Add(Me.txtMetaOffset)
        Me.OfficePanel2.Controls.Add(Me.label4)
        Me.OfficePanel2.Controls.Add(Me.lblID)
        Me.OfficePanel2.Controls.Add(Me.cTag1)
        Me.OfficePanel2.Controls.Add(Me.lblMetaSize)
        Me.OfficePanel2.Controls.Add(Me.cTag3)
        Me.OfficePanel2.Controls.Add(Me.label6)
        Me.OfficePanel2.Controls.Add(Me.textBox4)
        Me.OfficePanel2.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.OfficePanel2.Location = New System.Drawing.Point(8, 8)
        Me.OfficePanel2.Name = "OfficePanel2"
        Me.OfficePanel2.Size = New System.Drawing.Size(256, 216)
        Me.OfficePanel2.TabIndex = 312
        Me.OfficePanel2.Title = "Details"
        Me.VisualStyleProvider1.SetVisualStyleSupport(Me.OfficePanel2, False)
        '
        'label1
        '
        Me.label1.BackColor = System.Drawing.Color.Transparent
        Me.label1.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.label1.Location = New System.Drawing.Point(8, 56)
        Me.label1.Name = "label1"
        Me.label1.Size = New System.Drawing.Size(56, 16)
        Me.label1.TabIndex = 294
        Me.label1.Text = "Tag Type:"
        Me.VisualStyleProvider1.SetVisualStyleSupport(Me.label1, True)
        '
        'Ctag2
        '
        Me.Ctag2.BackColor = System.Drawing.SystemColors.Window
        Me.Ctag2.BorderColor = System.Drawing.SystemColors.ControlDark
        Me.Ctag2.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Ctag2.Location = New System.Drawing.Point(144, 56)
        Me.Ctag2.Name = "Ctag2"
        Me.Ctag2.ReadOnly = True
        Me.Ctag2.Size = New System.Drawing.Size(48, 20)
        Me.Ctag2.TabIndex = 297
        Me.VisualStyleProvider1.SetVisualStyleSupport(Me.Ctag2, False)
        '
        'label2
        '
        Me.label2.BackColor = System.Drawing.Color.Transparent
        Me.label2.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.label2.Location = New System.Drawing.Point(8, 120)
        Me.label2.Name = "label2"
        Me.label2.Size = New System.Drawing.Size(32, 16)
        Me.label2.TabIndex = 299
        Me.label2.Text = "ID:"
        Me.VisualStyleProvider1.SetVisualStyleSupport(Me.label2, True)
        '
        'label3
        '
        Me.label3.BackColor = System.Drawing.Color.Transparent
        Me.label3.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.label3.Location = New System.Drawing.Point(8, 88)
        Me.label3.Name = "label3"
        Me.label3.Size = New System.Drawing.Size(56, 16)
        Me.label3.TabIndex = 292
        Me.label3.Text = "Tag Type:"
        Me.VisualStyleProvider1.SetVisualStyleSupport(Me.label3, True)
        '
        'ownerButton5
        '
        Me.ownerButton5.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.ownerButton5.BackColor = System.Drawing.Color.Transparent
        Me.ownerButton5.DrawBorder = True
        Me.ownerButton5.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.ownerButton5.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.ownerButton5.Image = CType(resources.GetObject("ownerButton5.Image"), System.Drawing.Image)
        Me.ownerButton5.Location = New System.Drawing.Point(224, 24)
        Me.ownerButton5.Name = "ownerButton5"
        Me.ownerButton5.Pressed = False
        Me.ownerButton5.Renderer = New TD.SandBar.Office2003Renderer
        Me.ownerButton5.Size = New System.Drawing.Size(20, 20)
        Me.ownerButton5.TabIndex = 310
        Me.ownerButton5.UsesSandbar = True
        Me.VisualStyleProvider1.SetVisualStyleSupport(Me.ownerButton5, False)
        '
        'ownerButton3
        '
        Me.ownerButton3.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.ownerButton3.BackColor = System.Drawing.Color.Transparent
        Me.ownerButton3.DrawBorder = True
        Me.ownerButton3.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.ownerButton3.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.ownerButton3.Image = CType(resources.GetObject("ownerButton3.Image"), System.Drawing.Image)
        Me.ownerButton3.Location = New System.Drawing.Point(224, 120)
        Me.ownerButton3.Name = "ownerButton3"
        Me.ownerButton3.Pressed = False
        Me.ownerButton3.Renderer = New TD.SandBar.Office2003Renderer
        Me.ownerButton3.Size = New System.Drawing.Size(20, 20)
        Me.ownerButton3.TabIndex = 309
        Me.ownerButton3.UsesSandbar = True
        Me.VisualStyleProvider1.SetVisualStyleSupport(Me.ownerButton3, False)
        '
        'ownerButton4
        '
        Me.ownerButton4.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.ownerButton4.BackColor = System.Drawing.Color.Transparent
        Me.ownerButton4.DrawBorder = True
        Me.ownerButton4.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.ownerButton4.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.ownerButton4.Image = CType(resources.GetObject("ownerButton4.Image"), System.Drawing.Image)
        Me.ownerButton4.Location = New System.Drawing.Point(224, 184)
        Me.ownerButton4.Name = "ownerButton4"
        Me.ownerButton4.Pressed = False
        Me.ownerButton4.Renderer = New TD.SandBar.Office2003Renderer
        Me.ownerButton4.Size = New System.Drawing.Size(20, 20)
        Me.ownerButton4.TabIndex = 308
        Me.ownerButton4.UsesSandbar = True
        Me.VisualStyleProvider1.SetVisualStyleSupport(Me.ownerButton4, False)
        '
        'txtFilename
        '
        Me.txtFilename.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.txtFilename.BackColor = System.Drawing.SystemColors.Window
        Me.txtFilename.BorderColor = System.Drawing.SystemColors.ControlDark
        Me.txtFilename.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtFilename.Location = New System.Drawing.Point(88, 24)
        Me.txtFilename.Name = "txtFilename"
        Me.txtFilename.ReadOnly = True
        Me.txtFilename.Size = New System.Drawing.Size(128, 20)
        Me.txtFilename.TabIndex = 293
        Me.VisualStyleProvider1.SetVisualStyleSupport(Me.txtFilename, False)
        '
        'label5
        '
        Me.label5.BackColor = System.Drawing.Color.Transparent
        Me.label5.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.label5.Location = New System.Drawing.Point(8, 184)
        Me.label5.Name = "label5"
        Me.label5.Size = New System.Drawing.Size(80, 16)
        Me.label5.TabIndex = 300
        Me.label5.Text = "Meta Offset:"
        Me.VisualStyleProvider1.SetVisualStyleSupport(Me.label5, True)
        '
        'txtMetaOffset
        '
        Me.txtMetaOffset.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.txtMetaOffset.BackColor = System.Drawing.SystemColors.Window
        Me.txtMetaOffset.BorderColor = System.Drawing.SystemColors.ControlDark
        Me.txtMetaOffset.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtMetaOffset.Location = New System.Drawing.Point(88, 184)
        Me.txtMetaOffset.Name = "txtMetaOffset"
        Me.txtMetaOffset.ReadOnly = True
        Me.txtMetaOffset.Size = New System.Drawing.Size(128, 20)
        Me.txtMetaOffset.TabIndex = 301
        Me.VisualStyleProvider1.SetVisualStyleSupport(Me.txtMetaOffset, False)
        '
        'label4
        '
        Me.label4.BackColor = System.Drawing.Color.Transparent
        Me.label4.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.label4.Location = New System.Drawing.Point(8, 24)
        Me.label4.Name = "label4"
        Me.label4.Size = New System.Drawing.Size(80, 16)
        Me.label4.TabIndex = 290
        Me.label4.Text = "Current Tag:"
        Me.VisualStyleProvider1.SetVisualStyleSupport(Me.label4, True)
        '
        'lblID
        '
        Me.lblID.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.lblID.BackColor = System.Drawing.SystemColors.Window
        Me.lblID.BorderColor = System.Drawing.SystemColors.ControlDark
        Me.lblID.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblID.Location = New System.Drawing.Point(88, 120)
        Me.lblID.Name = "lblID"
        Me.lblID.ReadOnly = True
        Me.lblID.Size = New System.Drawing.Size(128, 20)
        Me.lblID.TabIndex = 298
        Me.VisualStyleProvider1.SetVisualStyleSupport(Me.lblID, False)
        '
        'cTag1
        '
        Me.cTag1.BackColor = System.Drawing.SystemColors.Window
        Me.cTag1.BorderColor = System.Drawing.SystemColors.ControlDark
        Me.cTag1.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cTag1.Location = New System.Drawing.Point(88, 56)
        Me.cTag1.Name = "cTag1"
        Me.cTag1.ReadOnly = True
        Me.cTag1.Size = New System.Drawing.Size(48, 20)
        Me.cTag1.TabIndex = 296
        Me.VisualStyleProvider1.SetVisualStyleSupport(Me.cTag1, False)
        '
        'lblMetaSize
        '
        Me.lblMetaSize.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.lblMetaSize.BackColor = System.Drawing.SystemColors.Window
        Me.lblMetaSize.BorderColor = System.Drawing.SystemColors.ControlDark
        Me.lblMetaSize.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblMetaSize.Location = New System.Drawing.Point(88, 152)
        Me.lblMetaSize.Name = "lblMetaSize"
        Me.lblMetaSize.ReadOnly = True
        Me.lblMetaSize.Size = New System.Drawing.Size(160, 20)
        Me.lblMetaSize.TabIndex = 303
        Me.VisualStyleProvider1.SetVisualStyleSupport(Me.lblMetaSize, False)
        '
        'cTag3
        '
        Me.cTag3.BackColor = System.Drawing.SystemColors.Window
        Me.cTag3.BorderColor = System.Drawing.SystemColors.ControlDark
        Me.cTag3.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cTag3.Location = New System.Drawing.Point(200, 56)
        Me.cTag3.Name = "cTag3"
        Me.cTag3.ReadOnly = True
        Me.cTag3.Size = New System.Drawing.Size(48, 20)
        Me.cTag3.TabIndex = 295
        Me.VisualStyleProvider1.SetVisualStyleSupport(Me.cTag3, False)
        '
        'label6
        '
        Me.label6.BackColor = System.Drawing.Color.Transparent
        Me.label6.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.label6.Location = New System.Drawing.Point(8, 152)
        Me.label6.Name = "label6"
        Me.label6.Size = New System.Drawing.Size(64, 16)
        Me.label6.TabIndex = 302
        Me.label6.Text = "Meta Size:"
        Me.VisualStyleProvider1.SetVisualStyleSupport(Me.label6, True)
        '
        'textBox4
        '
        Me.textBox4.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.textBox4.BackColor = System.Drawing.SystemColors.Window
        Me.textBox4.BorderColor = System.Drawing.SystemColors.ControlDark
        Me.textBox4.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.textBox4.Location = New System.Drawing.Point(88, 88)
        Me.textBox4.Name = "textBox4"
        Me.textBox4.ReadOnly = True
        Me.textBox4.Size = New System.Drawing.Size(160, 20)
        Me.textBox4.TabIndex = 291
        Me.VisualStyleProvider1.SetVisualStyleSupport(Me.textBox4, False)
        '
        'progressBar1
        '
        Me.progressBar1.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.progressBar1.Location = New System.Drawing.Point(16, 216)
        Me.progressBar1.Name = "progressBar1"
        Me.progressBar1.Size = New System.Drawing.Size(248, 14)
        Me.progressBar1.TabIndex = 305
        Me.progressBar1.Visible = False
        '
        'MapGUI
        '
        Me.Controls.Add(Me.OfficePanel2)
        Me.Controls.Add(Me.OfficePanel1)
        Me.Controls.Add(Me.progressBar1)
        Me.Name = "MapGUI"
        Me.Size = New System.Drawing.Size(264, 336)
        Me.VisualStyleProvider1.SetVisualStyleSupport(Me, False)
        Me.OfficePanel1.ResumeLayout(False)
        Me.OfficePanel2.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub

End Class
