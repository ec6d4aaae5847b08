' Gathers tag file paths in ListBox1 and packs their bytes into one zip archive with SharpZipLib.
' AddTags and RemoveTag keep the list free of repeated paths and enable the create button only
' while the list is non-empty. CreateArchive names each entry by its path relative to the default
' tags folder.
Imports System.IO
Imports ICSharpCode.SharpZipLib.Zip

''' <summary>
''' Archive Tags: the tag files listed here are written into one zip archive, each under its path
''' below the default tags folder (a file outside that folder under its own name).
''' </summary>
Partial Public Class TagArchive
    Inherits System.Windows.Forms.Form

    Private Sub AddTags(ByVal sender As Object, ByVal e As EventArgs) Handles OwnerButton1.Click
        ' The dialog starts in the tags folder only if that folder exists.
        If Directory.Exists(HTCLib.Globals.DefaultTagsFolder) Then
            OpenFileDialog1.InitialDirectory = HTCLib.Globals.DefaultTagsFolder
        End If
        If OpenFileDialog1.ShowDialog(Me) <> DialogResult.OK Then Exit Sub
        For Each Filename As String In OpenFileDialog1.FileNames
            ' The comparison is exact and case-sensitive, so the same path typed in a different
            ' case is added again.
            If Not ListBox1.Items.Contains(Filename) Then ListBox1.Items.Add(Filename)
        Next
        OwnerButton3.Enabled = ListBox1.Items.Count > 0
    End Sub

    Private Sub RemoveTag(ByVal sender As Object, ByVal e As EventArgs) Handles OwnerButton2.Click
        If ListBox1.SelectedIndex = -1 Then Exit Sub
        ListBox1.Items.RemoveAt(ListBox1.SelectedIndex)
        OwnerButton3.Enabled = ListBox1.Items.Count > 0
    End Sub

    Private Sub CreateArchive(ByVal sender As Object, ByVal e As EventArgs) Handles OwnerButton3.Click
        If SaveFileDialog1.ShowDialog(Me) <> DialogResult.OK Then Exit Sub
        ' The trailing separator makes the prefix test match only whole folder names. For example,
        ' folder C:\tags and file C:\tags\weapons\a.tag give the entry weapons\a.tag, which
        ' CleanName stores as weapons/a.tag.
        Dim TagsFolder As String = HTCLib.Globals.DefaultTagsFolder.TrimEnd("\"c, "/"c) & Path.DirectorySeparatorChar
        ' Disposing the zip stream at End Using finishes the archive and closes the file.
        Using zip As New ZipOutputStream(File.Create(SaveFileDialog1.FileName))
            For Each Filename As String In ListBox1.Items
                Dim EntryName As String = Path.GetFileName(Filename)
                If Filename.StartsWith(TagsFolder) Then EntryName = Filename.Substring(TagsFolder.Length)
                zip.PutNextEntry(New ZipEntry(ZipEntry.CleanName(EntryName)))
                ' Each file is read fully into memory before it is written.
                Dim bytes() As Byte = File.ReadAllBytes(Filename)
                zip.Write(bytes, 0, bytes.Length)
            Next
        End Using
        MsgBox(ListBox1.Items.Count & " tags archived to " & SaveFileDialog1.FileName, MsgBoxStyle.Information)
    End Sub

End Class
