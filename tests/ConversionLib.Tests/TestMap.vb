Imports System.IO
Imports System.Text

''' <summary>
''' Writes a small map file in the game's cache-file layout, as ConversionLib.Map reads it: the
''' 2048-byte header, then the tag data: the index header, room for eight 32-byte tag entries, and
''' the bytes added (paths and metas), whose addresses are their offsets plus Magic.
''' </summary>
Public Class TestMap
    Public Const IndexOffset As Integer = 2048
    Public Const Magic As Integer = &H40440000 - IndexOffset
    Private Const MaxTags As Integer = 8

    Private ReadOnly Data As New MemoryStream
    Private ReadOnly Entries As New MemoryStream
    Private Count As Integer
    ''' <summary>
    ''' The ID the header names as the map's info tag.
    ''' </summary>
    Public MapInfoID As Integer

    ''' <summary>
    ''' Adds bytes to the tag data and returns their address.
    ''' </summary>
    Public Function Add(ByVal bytes() As Byte) As Integer
        Dim address As Integer = Magic + IndexOffset + 40 + MaxTags * 32 + CInt(Data.Length)
        Data.Write(bytes, 0, bytes.Length)
        Return address
    End Function

    ''' <summary>
    ''' Little-endian Integers, as Add takes them.
    ''' </summary>
    Public Shared Function Ints(ByVal ParamArray values() As Integer) As Byte()
        Dim bytes(values.Length * 4 - 1) As Byte
        Buffer.BlockCopy(values, 0, bytes, 0, bytes.Length)
        Return bytes
    End Function

    ''' <summary>
    ''' Adds a tag whose meta lies at the address meta; returns its ID.
    ''' </summary>
    Public Function AddTag(ByVal tagClass As String, ByVal tagPath As String, ByVal meta As Integer) As Integer
        Dim id As Integer = &HE1740000 + Count * &H10001
        Dim w As New BinaryWriter(Entries)
        w.Write(Encoding.ASCII.GetBytes(StrReverse(tagClass)))
        w.Write(Ints(-1, -1, id, Add(Encoding.ASCII.GetBytes(tagPath & ChrW(0))), meta, 0, 0))
        Count += 1
        Return id
    End Function

    Public Sub Save(ByVal filename As String)
        Using w As New BinaryWriter(File.Create(filename))
            Dim dataSize As Integer = 40 + MaxTags * 32 + CInt(Data.Length)
            w.Write(Encoding.ASCII.GetBytes("daeh"))
            w.Write(Ints(609, IndexOffset + dataSize, 0, IndexOffset, dataSize, 0, 0))
            w.Write(Encoding.ASCII.GetBytes("testmap".PadRight(32, ChrW(0)) & "01.00.00.0609".PadRight(32, ChrW(0))))
            w.Write(New Byte(&H7F8 - 96 - 1) {})
            w.Write(MapInfoID)
            w.Write(Encoding.ASCII.GetBytes("toof"))
            w.Write(Ints(Magic + IndexOffset + 40, 0, 0, Count, 0, 0, 0, 0, 0))
            w.Write(Encoding.ASCII.GetBytes("sgat"))
            w.Write(Entries.ToArray())
            w.Write(New Byte((MaxTags - Count) * 32 - 1) {})
            w.Write(Data.ToArray())
        End Using
    End Sub
End Class
