Public Class Form2

    Private Sub Button5_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button5.Click
        Me.Hide()
        Form1.Show()
    End Sub

    Private Sub Button1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button1.Click
        RichTextBox1.LoadFile("c:\Program Files\DalsaVel\Halo_Tool\scripts\structure.bat", RichTextBoxStreamType.PlainText)
        Me.Name = "structure.bat"
    End Sub

    Private Sub Button2_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button2.Click
        RichTextBox1.LoadFile("c:\Program Files\DalsaVel\Halo_Tool\scripts\bitmaps.bat", RichTextBoxStreamType.PlainText)
        Me.Name = "bitmaps.bat"
    End Sub

    Private Sub Button3_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button3.Click
        RichTextBox1.LoadFile("c:\Program Files\DalsaVel\Halo_Tool\scripts\lightmaps.bat", RichTextBoxStreamType.PlainText)
        Me.Name = "lightmaps.bat"
    End Sub

    Private Sub Button6_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button6.Click
        RichTextBox1.LoadFile("c:\Program Files\DalsaVel\Halo_Tool\scripts\guerilla.bat", RichTextBoxStreamType.PlainText)
        Me.Name = "guerilla.bat"
    End Sub

    Private Sub Button7_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button7.Click
        RichTextBox1.LoadFile("c:\Program Files\DalsaVel\Halo_Tool\scripts\sapien.bat", RichTextBoxStreamType.PlainText)
        Me.Name = "sapien.bat"
    End Sub

    Private Sub RichTextBox1_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles RichTextBox1.TextChanged

    End Sub

    Private Sub SaveToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles SaveToolStripMenuItem.Click
        RichTextBox1.SaveFile("c:\Program Files\DalsaVel\Halo_Tool\scripts\" & Me.Name, RichTextBoxStreamType.PlainText)

    End Sub

    Private Sub Button4_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button4.Click
        RichTextBox1.LoadFile("c:\Program Files\DalsaVel\Halo_Tool\scripts\build.bat", RichTextBoxStreamType.PlainText)
        Me.Name = "build.bat"
    End Sub

    Private Sub Button9_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button9.Click
        RichTextBox1.LoadFile("c:\Program Files\DalsaVel\Halo_Tool\scripts\(x64).bat", RichTextBoxStreamType.PlainText)
        Me.Name = "(x64).bat"
    End Sub

    Private Sub Button8_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button8.Click
        RichTextBox1.LoadFile("c:\Program Files\DalsaVel\Halo_Tool\scripts\(x86).bat", RichTextBoxStreamType.PlainText)
        Me.Name = "(x86).bat"
    End Sub

    Private Sub ExitToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ExitToolStripMenuItem.Click
        Me.Close()
        Form1.Close()
        Form3.Close()
        End
    End Sub

    Private Sub ProgramFilesx86ToolStripMenuItem1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ProgramFilesx86ToolStripMenuItem1.Click
        RichTextBox1.LoadFile("c:\Program Files\DalsaVel\Halo_Tool\scripts\help\(x64).txt", RichTextBoxStreamType.PlainText)
        Me.Name = "help\(x64).txt"
    End Sub

    Private Sub ProgramFilesToolStripMenuItem1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ProgramFilesToolStripMenuItem1.Click
        RichTextBox1.LoadFile("c:\Program Files\DalsaVel\Halo_Tool\scripts\help\(x86).txt", RichTextBoxStreamType.PlainText)
        Me.Name = "help\(x86).txt"
    End Sub

    Private Sub StructureToolStripMenuItem1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles StructureToolStripMenuItem1.Click
        RichTextBox1.LoadFile("c:\Program Files\DalsaVel\Halo_Tool\scripts\help\Structure.txt", RichTextBoxStreamType.PlainText)
        Me.Name = "help\Structure.txt"
    End Sub

    Private Sub BitmapsToolStripMenuItem1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BitmapsToolStripMenuItem1.Click
        RichTextBox1.LoadFile("c:\Program Files\DalsaVel\Halo_Tool\scripts\help\Bitmaps.txt", RichTextBoxStreamType.PlainText)
        Me.Name = "help\Bitmaps.txt"
    End Sub

    Private Sub LightmapsToolStripMenuItem1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles LightmapsToolStripMenuItem1.Click
        RichTextBox1.LoadFile("c:\Program Files\DalsaVel\Halo_Tool\scripts\help\Lightmaps.txt", RichTextBoxStreamType.PlainText)
        Me.Name = "help\Lightmaps.txt"
    End Sub

    Private Sub BuildMapToolStripMenuItem1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BuildMapToolStripMenuItem1.Click
        RichTextBox1.LoadFile("c:\Program Files\DalsaVel\Halo_Tool\scripts\help\build.txt", RichTextBoxStreamType.PlainText)
        Me.Name = "help\build.txt"
    End Sub

    Private Sub SapienToolStripMenuItem1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles SapienToolStripMenuItem1.Click
        RichTextBox1.LoadFile("c:\Program Files\DalsaVel\Halo_Tool\scripts\help\Guerilla.txt", RichTextBoxStreamType.PlainText)
        Me.Name = "help\Guerilla.txt"
    End Sub

    Private Sub SapienToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles SapienToolStripMenuItem.Click
        RichTextBox1.LoadFile("c:\Program Files\DalsaVel\Halo_Tool\scripts\help\sapien.txt", RichTextBoxStreamType.PlainText)
        Me.Name = "help\sapien.txt"
    End Sub
End Class
