<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class Form2
    Inherits System.Windows.Forms.Form

    'Form overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        Try
            If disposing AndAlso components IsNot Nothing Then
                components.Dispose()
            End If
        Finally
            MyBase.Dispose(disposing)
        End Try
    End Sub

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(Form2))
        Me.Button1 = New System.Windows.Forms.Button()
        Me.Button2 = New System.Windows.Forms.Button()
        Me.Button3 = New System.Windows.Forms.Button()
        Me.Button4 = New System.Windows.Forms.Button()
        Me.Button5 = New System.Windows.Forms.Button()
        Me.Button6 = New System.Windows.Forms.Button()
        Me.Button7 = New System.Windows.Forms.Button()
        Me.RichTextBox1 = New System.Windows.Forms.RichTextBox()
        Me.MenuStrip1 = New System.Windows.Forms.MenuStrip()
        Me.FileToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.SaveToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ExitToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ExamplesToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ProgramFilesx86ToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ProgramFilesx86ToolStripMenuItem1 = New System.Windows.Forms.ToolStripMenuItem()
        Me.ProgramFilesToolStripMenuItem1 = New System.Windows.Forms.ToolStripMenuItem()
        Me.StructureToolStripMenuItem1 = New System.Windows.Forms.ToolStripMenuItem()
        Me.BitmapsToolStripMenuItem1 = New System.Windows.Forms.ToolStripMenuItem()
        Me.LightmapsToolStripMenuItem1 = New System.Windows.Forms.ToolStripMenuItem()
        Me.BuildMapToolStripMenuItem1 = New System.Windows.Forms.ToolStripMenuItem()
        Me.SapienToolStripMenuItem1 = New System.Windows.Forms.ToolStripMenuItem()
        Me.SapienToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.Button8 = New System.Windows.Forms.Button()
        Me.Button9 = New System.Windows.Forms.Button()
        Me.MenuStrip1.SuspendLayout()
        Me.SuspendLayout()
        '
        'Button1
        '
        Me.Button1.Location = New System.Drawing.Point(12, 90)
        Me.Button1.Name = "Button1"
        Me.Button1.Size = New System.Drawing.Size(108, 23)
        Me.Button1.TabIndex = 0
        Me.Button1.Text = "Edit Structure"
        Me.Button1.UseVisualStyleBackColor = True
        '
        'Button2
        '
        Me.Button2.Location = New System.Drawing.Point(12, 119)
        Me.Button2.Name = "Button2"
        Me.Button2.Size = New System.Drawing.Size(108, 23)
        Me.Button2.TabIndex = 1
        Me.Button2.Text = "Edit Bitmaps"
        Me.Button2.UseVisualStyleBackColor = True
        '
        'Button3
        '
        Me.Button3.Location = New System.Drawing.Point(12, 148)
        Me.Button3.Name = "Button3"
        Me.Button3.Size = New System.Drawing.Size(108, 23)
        Me.Button3.TabIndex = 2
        Me.Button3.Text = "Edit Lightmaps"
        Me.Button3.UseVisualStyleBackColor = True
        '
        'Button4
        '
        Me.Button4.Location = New System.Drawing.Point(12, 177)
        Me.Button4.Name = "Button4"
        Me.Button4.Size = New System.Drawing.Size(108, 23)
        Me.Button4.TabIndex = 3
        Me.Button4.Text = "Edit Build Map"
        Me.Button4.UseVisualStyleBackColor = True
        '
        'Button5
        '
        Me.Button5.Location = New System.Drawing.Point(35, 264)
        Me.Button5.Name = "Button5"
        Me.Button5.Size = New System.Drawing.Size(65, 23)
        Me.Button5.TabIndex = 4
        Me.Button5.Text = "Back"
        Me.Button5.UseVisualStyleBackColor = True
        '
        'Button6
        '
        Me.Button6.Location = New System.Drawing.Point(12, 206)
        Me.Button6.Name = "Button6"
        Me.Button6.Size = New System.Drawing.Size(108, 23)
        Me.Button6.TabIndex = 9
        Me.Button6.Text = "Guerilla"
        Me.Button6.UseVisualStyleBackColor = True
        '
        'Button7
        '
        Me.Button7.Location = New System.Drawing.Point(12, 235)
        Me.Button7.Name = "Button7"
        Me.Button7.Size = New System.Drawing.Size(108, 23)
        Me.Button7.TabIndex = 10
        Me.Button7.Text = "Sapien"
        Me.Button7.UseVisualStyleBackColor = True
        '
        'RichTextBox1
        '
        Me.RichTextBox1.Dock = System.Windows.Forms.DockStyle.Right
        Me.RichTextBox1.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.RichTextBox1.Location = New System.Drawing.Point(126, 24)
        Me.RichTextBox1.Name = "RichTextBox1"
        Me.RichTextBox1.Size = New System.Drawing.Size(510, 275)
        Me.RichTextBox1.TabIndex = 13
        Me.RichTextBox1.Text = ""
        Me.RichTextBox1.WordWrap = False
        '
        'MenuStrip1
        '
        Me.MenuStrip1.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.FileToolStripMenuItem, Me.ExamplesToolStripMenuItem})
        Me.MenuStrip1.Location = New System.Drawing.Point(0, 0)
        Me.MenuStrip1.Name = "MenuStrip1"
        Me.MenuStrip1.Size = New System.Drawing.Size(636, 24)
        Me.MenuStrip1.TabIndex = 14
        Me.MenuStrip1.Text = "MenuStrip1"
        '
        'FileToolStripMenuItem
        '
        Me.FileToolStripMenuItem.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.SaveToolStripMenuItem, Me.ExitToolStripMenuItem})
        Me.FileToolStripMenuItem.Name = "FileToolStripMenuItem"
        Me.FileToolStripMenuItem.Size = New System.Drawing.Size(37, 20)
        Me.FileToolStripMenuItem.Text = "File"
        '
        'SaveToolStripMenuItem
        '
        Me.SaveToolStripMenuItem.Name = "SaveToolStripMenuItem"
        Me.SaveToolStripMenuItem.Size = New System.Drawing.Size(98, 22)
        Me.SaveToolStripMenuItem.Text = "Save"
        '
        'ExitToolStripMenuItem
        '
        Me.ExitToolStripMenuItem.Name = "ExitToolStripMenuItem"
        Me.ExitToolStripMenuItem.Size = New System.Drawing.Size(98, 22)
        Me.ExitToolStripMenuItem.Text = "Exit"
        '
        'ExamplesToolStripMenuItem
        '
        Me.ExamplesToolStripMenuItem.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.ProgramFilesx86ToolStripMenuItem})
        Me.ExamplesToolStripMenuItem.Name = "ExamplesToolStripMenuItem"
        Me.ExamplesToolStripMenuItem.Size = New System.Drawing.Size(44, 20)
        Me.ExamplesToolStripMenuItem.Text = "Help"
        '
        'ProgramFilesx86ToolStripMenuItem
        '
        Me.ProgramFilesx86ToolStripMenuItem.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.ProgramFilesx86ToolStripMenuItem1, Me.ProgramFilesToolStripMenuItem1, Me.StructureToolStripMenuItem1, Me.BitmapsToolStripMenuItem1, Me.LightmapsToolStripMenuItem1, Me.BuildMapToolStripMenuItem1, Me.SapienToolStripMenuItem1, Me.SapienToolStripMenuItem})
        Me.ProgramFilesx86ToolStripMenuItem.Name = "ProgramFilesx86ToolStripMenuItem"
        Me.ProgramFilesx86ToolStripMenuItem.Size = New System.Drawing.Size(144, 22)
        Me.ProgramFilesx86ToolStripMenuItem.Text = "Script Editing"
        '
        'ProgramFilesx86ToolStripMenuItem1
        '
        Me.ProgramFilesx86ToolStripMenuItem1.Name = "ProgramFilesx86ToolStripMenuItem1"
        Me.ProgramFilesx86ToolStripMenuItem1.Size = New System.Drawing.Size(174, 22)
        Me.ProgramFilesx86ToolStripMenuItem1.Text = "Program Files (x86)"
        '
        'ProgramFilesToolStripMenuItem1
        '
        Me.ProgramFilesToolStripMenuItem1.Name = "ProgramFilesToolStripMenuItem1"
        Me.ProgramFilesToolStripMenuItem1.Size = New System.Drawing.Size(174, 22)
        Me.ProgramFilesToolStripMenuItem1.Text = "Program Files"
        '
        'StructureToolStripMenuItem1
        '
        Me.StructureToolStripMenuItem1.Name = "StructureToolStripMenuItem1"
        Me.StructureToolStripMenuItem1.Size = New System.Drawing.Size(174, 22)
        Me.StructureToolStripMenuItem1.Text = "Structure"
        '
        'BitmapsToolStripMenuItem1
        '
        Me.BitmapsToolStripMenuItem1.Name = "BitmapsToolStripMenuItem1"
        Me.BitmapsToolStripMenuItem1.Size = New System.Drawing.Size(174, 22)
        Me.BitmapsToolStripMenuItem1.Text = "Bitmaps"
        '
        'LightmapsToolStripMenuItem1
        '
        Me.LightmapsToolStripMenuItem1.Name = "LightmapsToolStripMenuItem1"
        Me.LightmapsToolStripMenuItem1.Size = New System.Drawing.Size(174, 22)
        Me.LightmapsToolStripMenuItem1.Text = "Lightmaps"
        '
        'BuildMapToolStripMenuItem1
        '
        Me.BuildMapToolStripMenuItem1.Name = "BuildMapToolStripMenuItem1"
        Me.BuildMapToolStripMenuItem1.Size = New System.Drawing.Size(174, 22)
        Me.BuildMapToolStripMenuItem1.Text = "Build Map"
        '
        'SapienToolStripMenuItem1
        '
        Me.SapienToolStripMenuItem1.Name = "SapienToolStripMenuItem1"
        Me.SapienToolStripMenuItem1.Size = New System.Drawing.Size(174, 22)
        Me.SapienToolStripMenuItem1.Text = "Guerilla"
        '
        'SapienToolStripMenuItem
        '
        Me.SapienToolStripMenuItem.Name = "SapienToolStripMenuItem"
        Me.SapienToolStripMenuItem.Size = New System.Drawing.Size(174, 22)
        Me.SapienToolStripMenuItem.Text = "Sapien"
        '
        'Button8
        '
        Me.Button8.Location = New System.Drawing.Point(12, 61)
        Me.Button8.Name = "Button8"
        Me.Button8.Size = New System.Drawing.Size(108, 23)
        Me.Button8.TabIndex = 15
        Me.Button8.Text = "Program Files"
        Me.Button8.UseVisualStyleBackColor = True
        '
        'Button9
        '
        Me.Button9.Location = New System.Drawing.Point(12, 32)
        Me.Button9.Name = "Button9"
        Me.Button9.Size = New System.Drawing.Size(108, 23)
        Me.Button9.TabIndex = 16
        Me.Button9.Text = "Program Files (x86)"
        Me.Button9.UseVisualStyleBackColor = True
        '
        'Form2
        '
        Me.AllowDrop = True
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(636, 299)
        Me.Controls.Add(Me.Button9)
        Me.Controls.Add(Me.Button8)
        Me.Controls.Add(Me.RichTextBox1)
        Me.Controls.Add(Me.Button7)
        Me.Controls.Add(Me.Button6)
        Me.Controls.Add(Me.Button5)
        Me.Controls.Add(Me.Button4)
        Me.Controls.Add(Me.Button3)
        Me.Controls.Add(Me.Button2)
        Me.Controls.Add(Me.Button1)
        Me.Controls.Add(Me.MenuStrip1)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.MainMenuStrip = Me.MenuStrip1
        Me.Name = "Form2"
        Me.Text = " "
        Me.MenuStrip1.ResumeLayout(False)
        Me.MenuStrip1.PerformLayout()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents Button1 As System.Windows.Forms.Button
    Friend WithEvents Button2 As System.Windows.Forms.Button
    Friend WithEvents Button3 As System.Windows.Forms.Button
    Friend WithEvents Button4 As System.Windows.Forms.Button
    Friend WithEvents Button5 As System.Windows.Forms.Button
    Friend WithEvents Button6 As System.Windows.Forms.Button
    Friend WithEvents Button7 As System.Windows.Forms.Button
    Friend WithEvents RichTextBox1 As System.Windows.Forms.RichTextBox
    Friend WithEvents MenuStrip1 As System.Windows.Forms.MenuStrip
    Friend WithEvents FileToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents SaveToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents Button8 As System.Windows.Forms.Button
    Friend WithEvents Button9 As System.Windows.Forms.Button
    Friend WithEvents ExitToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripMenuItem1 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ExamplesToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ProgramFilesx86ToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ProgramFilesx86ToolStripMenuItem1 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ProgramFilesToolStripMenuItem1 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents StructureToolStripMenuItem1 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents BitmapsToolStripMenuItem1 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents LightmapsToolStripMenuItem1 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents BuildMapToolStripMenuItem1 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents SapienToolStripMenuItem1 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents SapienToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
End Class
