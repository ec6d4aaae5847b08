' Runs BEDLL.BitmExtract.ExtractBitmap on tags from TagMaker and reads back what it wrote: PNG
' pixels, TGA and DDS header fields, DDS pixel bytes, a cube map's strip, the overwrite rule and
' the debug log. ExtractBitmap returns False when it wrote or kept the file and True after an
' error, so each success asserts False.
Imports System.Drawing
Imports System.IO
Imports Xunit

Public Class BitmExtractTests

    ''' <summary>
    ''' Each instance gets a new GUID, and xUnit makes one instance per test, so tests that reuse
    ''' names such as a.bitmap never share files.
    ''' </summary>
    Private ReadOnly Folder As String = Path.Combine(Path.GetTempPath, "BEDLL.Tests-" & Guid.NewGuid.ToString("N"))

    Public Sub New()
        Directory.CreateDirectory(Folder)
    End Sub

    Private Function Int32At(ByVal Bytes() As Byte, ByVal Offset As Integer) As Integer
        Return BitConverter.ToInt32(Bytes, Offset)
    End Function

    <Fact>
    Public Sub ExtractBitmap_WritesTheFirstBitmapAsPngTgaAndDds()
        ' The second bitmap, 8x8 DXT1, differs in size and format, so anything taken from it fails
        ' the asserts; number 1 picks the first.
        Dim Tag As String = MakeTag(Folder, "wall.bitmap", NewBitmap(4, 2, 11), NewBitmap(8, 8, 14, Flags:=3))
        Dim Extract As New BEDLL.BitmExtract
        For Each Extension As String In {"png", "tga", "dds"}
            Assert.False(Extract.ExtractBitmap(1, Tag, Path.Combine(Folder, "data", "wall." & Extension)))
        Next

        Using Png As New Bitmap(Path.Combine(Folder, "data", "wall.png"))
            Assert.Equal(New Size(4, 2), Png.Size)
            ' Format 11 stores B,G,R,A: the first pixel, 0,0,255,255, is red and the rest blue, so
            ' (3,1), the last of eight, is blue.
            Assert.Equal(Color.Red.ToArgb, Png.GetPixel(0, 0).ToArgb)
            Assert.Equal(Color.Blue.ToArgb, Png.GetPixel(3, 1).ToArgb)
        End Using
        Dim Tga() As Byte = File.ReadAllBytes(Path.Combine(Folder, "data", "wall.tga"))
        Assert.Equal(New Short() {4, 2}, {BitConverter.ToInt16(Tga, 12), BitConverter.ToInt16(Tga, 14)})
        Dim Dds() As Byte = File.ReadAllBytes(Path.Combine(Folder, "data", "wall.dds"))
        Assert.Equal("DDS ", System.Text.Encoding.ASCII.GetString(Dds, 0, 4))
        ' DDS puts height at 12 before width at 16, hence {2, 4} for the 4x2 bitmap.
        Assert.Equal(New Integer() {2, 4}, {Int32At(Dds, 12), Int32At(Dds, 16)})
        ' Tag pixels start at 172 and the first bitmap holds 4*2*4 = 32 bytes; they must make up
        ' the whole DDS body after its 128-byte header.
        Assert.Equal(File.ReadAllBytes(Tag).Skip(172).Take(32), Dds.Skip(128))
    End Sub

    <Theory>
    <InlineData(6, &H40, 0, 16, &HF800, &H7E0, &H1F, 0)>
    <InlineData(11, &H41, 0, 32, &HFF0000, &HFF00, &HFF, &HFF000000)>
    <InlineData(14, 4, &H31545844, 0, 0, 0, 0, 0)>
    Public Sub ExtractBitmap_WritesTheDdsPixelFormatOfTheTagFormat(ByVal Format As Integer, ByVal Flags As Integer, ByVal FourCC As Integer, ByVal Bits As Integer, ByVal Red As Integer, ByVal Green As Integer, ByVal Blue As Integer, ByVal Alpha As Integer)
        Dim Tag As String = MakeTag(Folder, "a.bitmap", NewBitmap(4, 4, Format, Flags:=3))
        Assert.False(New BEDLL.BitmExtract().ExtractBitmap(1, Tag, Path.Combine(Folder, "a.dds")))

        Dim Dds() As Byte = File.ReadAllBytes(Path.Combine(Folder, "a.dds"))
        ' The DDS pixel format starts at 76: size 32, flags, four-character code, bit count and
        ' the red, green, blue and alpha masks.
        Assert.Equal(New Integer() {32, Flags, FourCC, Bits, Red, Green, Blue, Alpha}, Enumerable.Range(0, 8).Select(Function(Field) Int32At(Dds, 76 + 4 * Field)))
    End Sub

    <Fact>
    Public Sub ExtractBitmap_TurnsACubeMapIntoAStripOfItsSixFaces()
        ' Type 2 makes NewBitmap emit 6*4*4 pixels; the PNG stacks the six 4x4 faces, 4 wide by 24
        ' high.
        Dim Tag As String = MakeTag(Folder, "sky.bitmap", NewBitmap(4, 4, 11, Type:=2))
        Assert.False(New BEDLL.BitmExtract().ExtractBitmap(1, Tag, Path.Combine(Folder, "sky.png")))

        Using Png As New Bitmap(Path.Combine(Folder, "sky.png"))
            Assert.Equal(New Size(4, 24), Png.Size)
        End Using
    End Sub

    <Fact>
    Public Sub ExtractBitmap_KeepsAnExistingFileUnlessOverwrite()
        Dim Tag As String = MakeTag(Folder, "a.bitmap", NewBitmap(4, 4, 11))
        Dim Target As String = Path.Combine(Folder, "a.png")
        File.WriteAllText(Target, "old")
        Dim Extract As New BEDLL.BitmExtract

        ' A file already there is kept, and that still returns False.
        Assert.False(Extract.ExtractBitmap(1, Tag, Target))
        Assert.Equal("old", File.ReadAllText(Target))
        Extract.Overwrite = True
        Assert.False(Extract.ExtractBitmap(1, Tag, Target))
        Using Png As New Bitmap(Target)
            Assert.Equal(New Size(4, 4), Png.Size)
        End Using
    End Sub

    <Fact>
    Public Sub ExtractBitmap_LogsAndReportsEachError()
        Dim Log As String = AppDomain.CurrentDomain.BaseDirectory & "BEDLLDebug.txt"
        ' Deleted first so the log holds only this test's lines.
        File.Delete(Log)
        Dim Empty As TagBitmap = NewBitmap(4, 4, 11)
        Empty.Pixels = New Byte() {}
        Dim Tags() As String = {
            MakeTag(Folder, "empty.bitmap", Empty),
            MakeTag(Folder, "p8.bitmap", New TagBitmap With {.Width = 4, .Height = 4, .Depth = 1, .Format = 17, .Pixels = New Byte(15) {}}),
            Path.Combine(Folder, "missing.bitmap")}

        For Each Tag As String In Tags
            Assert.True(New BEDLL.BitmExtract().ExtractBitmap(1, Tag, Path.Combine(Folder, "out.png")))
        Next
        Dim Lines() As String = File.ReadAllLines(Log)
        Assert.Equal(3, Lines.Length)
        For Index As Integer = 0 To 2
            ' One line per failure, in call order, each naming its tag's path; no failure leaves
            ' out.png behind.
            Assert.Contains(Tags(Index), Lines(Index))
        Next
        Assert.False(File.Exists(Path.Combine(Folder, "out.png")))
    End Sub

End Class
