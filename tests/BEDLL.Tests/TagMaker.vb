Imports System.IO

''' <summary>
''' Makes bitmap tags laid out as the programs read them, big-endian: pixel data size at 112, bitmap
''' count at 163, pixel data from 172 (no colour plate), then one 48-byte record per bitmap (+4
''' width, +6 height, +8 depth, +10 type, +12 format, +14 flags, +24 pixel offset, +28 size).
''' Pixels: the first red, the others blue; a DXT1 bitmap is red throughout.
''' </summary>
Public Module TagMaker

    Public Class TagBitmap
        Public Width, Height, Depth, Type, Format, Flags As Integer
        Public Pixels() As Byte
    End Class

    Public Function NewBitmap(ByVal Width As Integer, ByVal Height As Integer, ByVal Format As Integer, Optional ByVal Type As Integer = 0, Optional ByVal Flags As Integer = 1) As TagBitmap
        Dim Count As Integer = Width * Height * If(Type = 2, 6, 1)
        Dim Pixels As New List(Of Byte)
        For Pixel As Integer = 0 To Count - 1
            Select Case Format
                Case 11 : Pixels.AddRange(If(Pixel = 0, New Byte() {0, 0, 255, 255}, New Byte() {255, 0, 0, 255}))
                Case 6 : Pixels.AddRange(If(Pixel = 0, New Byte() {0, &HF8}, New Byte() {&H1F, 0}))
                Case 14 : If Pixel Mod 16 = 0 Then Pixels.AddRange(New Byte() {0, &HF8, 0, &HF8, 0, 0, 0, 0})
            End Select
        Next
        Return New TagBitmap With {.Width = Width, .Height = Height, .Depth = 1, .Type = Type, .Format = Format, .Flags = Flags, .Pixels = Pixels.ToArray}
    End Function

    Public Function MakeTag(ByVal Folder As String, ByVal Name As String, ByVal ParamArray Bitmaps() As TagBitmap) As String
        Dim Pixels As New List(Of Byte), Records As New List(Of Byte)
        For Each Bitmap As TagBitmap In Bitmaps
            Dim Record(47) As Byte
            Dim Index As Integer = 4
            For Each Field As Integer In {Bitmap.Width, Bitmap.Height, Bitmap.Depth, Bitmap.Type, Bitmap.Format, Bitmap.Flags}
                Record(Index) = CByte(Field \ 256) : Record(Index + 1) = CByte(Field Mod 256)
                Index += 2
            Next
            BitConverter.GetBytes(Pixels.Count).Reverse.ToArray.CopyTo(Record, 24)
            BitConverter.GetBytes(Bitmap.Pixels.Length).Reverse.ToArray.CopyTo(Record, 28)
            Pixels.AddRange(Bitmap.Pixels)
            Records.AddRange(Record)
        Next
        Dim Head(171) As Byte
        BitConverter.GetBytes(Pixels.Count).Reverse.ToArray.CopyTo(Head, 112)
        Head(163) = CByte(Bitmaps.Length)
        Dim TagPath As String = Path.Combine(Folder, Name)
        File.WriteAllBytes(TagPath, Head.Concat(Pixels).Concat(Records).ToArray)
        Return TagPath
    End Function

End Module
