Imports System.IO
Imports DevIL.DevIL

''' <summary>
''' Extracts a bitmap of a bitmap tag into an image file: DDS written directly, the other formats
''' (TIF, TGA, PNG, BMP, JPG) through DevIL. Errors are appended to BEDLLDebug.txt beside the
''' program.
''' </summary>
Public Class BitmExtract

    ''' <summary>When False, an existing output file is kept and the bitmap skipped.</summary>
    Public Overwrite As Boolean

    ''' <summary>
    ''' DDS pixel format fields (flags, four-character code, bits per pixel, red, green, blue and
    ''' alpha masks) for each tag format: 0 A8, 1 Y8, 2 AY8, 3 A8Y8, 6 R5G6B5, 8 A1R5G5B5,
    ''' 9 A4R4G4B4, 10 X8R8G8B8, 11 A8R8G8B8, 14 DXT1, 15 DXT3, 16 DXT5.
    ''' </summary>
    Private Shared ReadOnly PixelFormats As New Dictionary(Of Integer, Integer()) From {
        {0, New Integer() {&H2, 0, 8, 0, 0, 0, &HFF}},
        {1, New Integer() {&H20000, 0, 8, &HFF, 0, 0, 0}},
        {2, New Integer() {&H20000, 0, 8, &HFF, &HFF, &HFF, &HFF}},
        {3, New Integer() {&H20001, 0, 16, &HFF, 0, 0, &HFF00}},
        {6, New Integer() {&H40, 0, 16, &HF800, &H7E0, &H1F, 0}},
        {8, New Integer() {&H41, 0, 16, &H7C00, &H3E0, &H1F, &H8000}},
        {9, New Integer() {&H41, 0, 16, &HF00, &HF0, &HF, &HF000}},
        {10, New Integer() {&H40, 0, 32, &HFF0000, &HFF00, &HFF, 0}},
        {11, New Integer() {&H41, 0, 32, &HFF0000, &HFF00, &HFF, &HFF000000}},
        {14, New Integer() {&H4, &H31545844, 0, 0, 0, 0, 0}},
        {15, New Integer() {&H4, &H33545844, 0, 0, 0, 0, 0}},
        {16, New Integer() {&H4, &H35545844, 0, 0, 0, 0, 0}}}

    ''' <summary>
    ''' Writes bitmap number Mode (1 for the first) of the tag at BitmapPath to OutPath, in the
    ''' format that OutPath's extension names, creating its folder. Returns True on an error.
    ''' </summary>
    Public Function ExtractBitmap(ByVal Mode As Integer, ByVal BitmapPath As String, ByVal OutPath As String) As Boolean
        Try
            If File.Exists(OutPath) Then
                If Not Overwrite Then Return False
                File.Delete(OutPath)
            End If
            Directory.CreateDirectory(Path.GetDirectoryName(OutPath))
            Dim DDS() As Byte = MakeDDS(File.ReadAllBytes(BitmapPath), Mode - 1)
            If Path.GetExtension(OutPath).ToLower = ".dds" Then
                File.WriteAllBytes(OutPath, DDS)
            Else
                Dim TempPath As String = Path.Combine(Path.GetTempPath, "BEDLL.dds")
                File.WriteAllBytes(TempPath, DDS)
                If Not SaveBitmap(OutPath, LoadBitmap(TempPath)) Then
                    Throw New IOException("DevIL could not write " & OutPath)
                End If
            End If
            Return False
        Catch ex As Exception
            File.AppendAllText(AppDomain.CurrentDomain.BaseDirectory & "BEDLLDebug.txt", Now & "  " & BitmapPath & ": " & ex.Message & vbCrLf)
            Return True
        End Try
    End Function

    ''' <summary>
    ''' Tag layout, big-endian: colour plate size at 92, bitmap count = byte 162 + byte 163, pixel
    ''' data from 172 + colour plate size, and one 48-byte record per bitmap at the end of the file
    ''' (+4 width, +6 height, +8 depth, +10 type, +12 format, +20 mipmaps, +24 pixel offset, +28
    ''' size). A 3D texture or a cube map becomes one 2D strip of its slices or six faces.
    ''' </summary>
    Private Function MakeDDS(ByVal Tag() As Byte, ByVal Index As Integer) As Byte()
        Dim Count As Integer = CInt(Tag(162)) + Tag(163)
        If Index < 0 Or Index >= Count Then Throw New InvalidDataException("The tag has no bitmap " & (Index + 1) & ".")
        Dim Record As Integer = Tag.Length - 48 * (Count - Index)
        Dim Height As Integer = Word(Tag, Record + 6)
        Select Case Word(Tag, Record + 10)
            Case 1 : Height = Height * Word(Tag, Record + 8)
            Case 2 : Height = Height * 6
        End Select
        Dim Format As Integer = Word(Tag, Record + 12)
        If Not PixelFormats.ContainsKey(Format) Then Throw New InvalidDataException("Bitmap format " & Format & " is not supported.")
        Dim Mipmaps As Integer = Word(Tag, Record + 20)
        Dim Start As Integer = 172 + DWord(Tag, 92) + DWord(Tag, Record + 24)
        Dim Size As Integer = DWord(Tag, Record + 28)
        If Size = 0 Or Start + Size > Record Then Throw New InvalidDataException("The bitmap's pixel data lies outside the tag; save it in guerilla first.")

        Using Stream As New MemoryStream, Writer As New BinaryWriter(Stream)
            Writer.Write(&H20534444)                                ' "DDS "
            Writer.Write(124)
            Writer.Write(If(Mipmaps > 0, &H21007, &H1007))          ' caps, height, width, pixel format, mipmap count
            Writer.Write(Height)
            Writer.Write(Word(Tag, Record + 4))
            Writer.Write(New Byte(7) {})                            ' pitch, depth
            Writer.Write(Mipmaps)
            Writer.Write(New Byte(43) {})
            Writer.Write(32)
            For Each Field As Integer In PixelFormats(Format)
                Writer.Write(Field)
            Next
            Writer.Write(If(Mipmaps > 0, &H401008, &H1000))        ' texture, complex and mipmap
            Writer.Write(New Byte(15) {})
            Writer.Write(Tag, Start, Size)
            Writer.Flush()
            Return Stream.ToArray
        End Using
    End Function

    Private Shared Function Word(ByVal Tag() As Byte, ByVal Offset As Integer) As Integer
        Return CInt(Tag(Offset)) * 256 + Tag(Offset + 1)
    End Function

    Private Shared Function DWord(ByVal Tag() As Byte, ByVal Offset As Integer) As Integer
        Return (CInt(Tag(Offset)) << 24) Or (CInt(Tag(Offset + 1)) << 16) Or Word(Tag, Offset + 2)
    End Function

End Class
