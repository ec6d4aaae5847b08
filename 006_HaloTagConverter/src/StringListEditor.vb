' Reads a string list tag from a stream into three parts: the fixed header, the raw 20-byte
' entries and the decoded strings. It shows the strings in ListBox1 for editing one at a time in
' TextBox1, and writes all three parts back out. LoadFromStream fills Header, Entries and Strings
' in that order. The two change handlers keep Strings and the list box items in step by index.
' SaveToStream rewrites the count and each entry's size from the current strings and keeps the
' rest of each entry as it was read.
Imports System.IO

''' <summary>
''' The String List Editor: the strings of a string list tag, each editable, saved back as a tag
''' file. The tag holds its string count (big-endian) at 64, a 20-byte entry per string from 76,
''' each starting with that string's size in bytes, then the strings themselves, UTF-16 with a
''' 2-byte terminator (as MainForm.LoadMapInfoFromStream reads them).
''' </summary>
Partial Public Class StringListEditor
    Inherits System.Windows.Forms.Form

    ''' <summary>The tag's first 76 bytes: its header and the list's block reference.</summary>
    Private Header() As Byte
    ''' <summary>
    ''' Raw entries in file order, index-parallel with Strings; their bytes after the size field are
    ''' written back unchanged on save.
    ''' </summary>
    Private Entries As New ArrayList
    Private Strings As New ArrayList
    ''' <summary>
    ''' Set while code itself changes the list or the text box, so the change handlers skip writing
    ''' those values back.
    ''' </summary>
    Private Loading As Boolean

    Public Sub LoadFromStream(ByVal st As Stream)
        Dim Reader As New BinaryReader(st)
        Try
            st.Seek(0, SeekOrigin.Begin)
            Header = Reader.ReadBytes(76)
            Dim Count As Integer = BigEndian(Header, 64)
            Entries.Clear()
            Strings.Clear()
            For i As Integer = 0 To Count - 1
                Entries.Add(Reader.ReadBytes(20))
            Next
            For Each Entry As Byte() In Entries
                ' The size counts the 2-byte terminator, so a size of 10 reads 8 bytes (4 UTF-16
                ' characters) and then skips the terminator.
                Strings.Add(System.Text.Encoding.Unicode.GetString(Reader.ReadBytes(BigEndian(Entry, 0) - 2)))
                Reader.ReadBytes(2)
            Next
        Catch
            ' Whatever was read before the failure stays in Entries and Strings and is still shown
            ' below.
            MsgBox("String list appears to be corrupt")
        End Try
        ' Closing the reader also closes st.
        Reader.Close()
        Loading = True
        ListBox1.Items.Clear()
        ListBox1.Items.AddRange(Strings.ToArray())
        TextBox1.Text = ""
        Loading = False
        OwnerButton2.Enabled = Header IsNot Nothing
        ' Selecting the first item runs the selection handler with Loading cleared, which fills
        ' TextBox1.
        If ListBox1.Items.Count > 0 Then ListBox1.SelectedIndex = 0
    End Sub

    Public Sub SaveToStream(ByVal st As Stream)
        Dim Writer As New BinaryWriter(st)
        ' Header is changed in place, so its count always matches the strings being written.
        Array.Copy(BigEndian(Strings.Count), 0, Header, 64, 4)
        Writer.Write(Header)
        For i As Integer = 0 To Strings.Count - 1
            Dim Entry() As Byte = CType(Entries(i), Byte()).Clone()
            ' For example "abc" gives (3 + 1) * 2 = 8: six bytes of text plus the two-byte
            ' terminator read back by LoadFromStream.
            Array.Copy(BigEndian((Strings(i).Length + 1) * 2), 0, Entry, 0, 4)
            Writer.Write(Entry)
        Next
        For Each Text As String In Strings
            ' Chr(0) encodes as two zero bytes, which is the terminator counted in the entry's
            ' size.
            Writer.Write(System.Text.Encoding.Unicode.GetBytes(Text & Chr(0)))
        Next
        Writer.Close()
    End Sub

    Private Shared Function BigEndian(ByVal bytes() As Byte, ByVal offset As Integer) As Integer
        ' For example bytes 00 00 01 02 at offset give 258.
        Return (CInt(bytes(offset)) << 24) Or (CInt(bytes(offset + 1)) << 16) Or (CInt(bytes(offset + 2)) << 8) Or bytes(offset + 3)
    End Function

    Private Shared Function BigEndian(ByVal value As Integer) As Byte()
        ' On a little-endian machine, reversing BitConverter's bytes gives big-endian order, so
        ' 258 becomes 00 00 01 02.
        Dim bytes() As Byte = BitConverter.GetBytes(value)
        Array.Reverse(bytes)
        Return bytes
    End Function

    Private Sub ListBox1_SelectedIndexChanged(ByVal sender As Object, ByVal e As EventArgs) Handles ListBox1.SelectedIndexChanged
        If Loading Or ListBox1.SelectedIndex = -1 Then Exit Sub
        Loading = True
        TextBox1.Text = Strings(ListBox1.SelectedIndex)
        Loading = False
    End Sub

    Private Sub TextBox1_TextChanged(ByVal sender As Object, ByVal e As EventArgs) Handles TextBox1.TextChanged
        If Loading Or ListBox1.SelectedIndex = -1 Then Exit Sub
        Loading = True
        ' Both the list and the visible item are updated, so a later save and the display agree.
        Strings(ListBox1.SelectedIndex) = TextBox1.Text
        ListBox1.Items(ListBox1.SelectedIndex) = TextBox1.Text
        Loading = False
    End Sub

    Private Sub OpenStringList(ByVal sender As Object, ByVal e As EventArgs) Handles OwnerButton1.Click
        If OpenFileDialog1.ShowDialog(Me) <> DialogResult.OK Then Exit Sub
        LoadFromStream(File.OpenRead(OpenFileDialog1.FileName))
        ' The next save suggests the file that was just opened.
        SaveFileDialog1.FileName = OpenFileDialog1.FileName
    End Sub

    Private Sub SaveStringList(ByVal sender As Object, ByVal e As EventArgs) Handles OwnerButton2.Click
        If SaveFileDialog1.ShowDialog(Me) <> DialogResult.OK Then Exit Sub
        ' File.Create overwrites an existing file; SaveToStream closes it.
        SaveToStream(File.Create(SaveFileDialog1.FileName))
    End Sub

End Class
