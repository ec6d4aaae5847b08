' A form for pulling one embedded block of bytes out of a file. The two browse buttons fill in the
' input and output paths. The extract button checks a fixed four-byte signature at offset 36 and
' reads a four-byte big-endian length at offset 92. It then copies that many bytes, starting at
' offset 172, into the output file. DecompressBytes is a separate shared helper that inflates a
' zlib stream held in memory; none of the handlers here call it.
Imports System
Imports System.IO
Imports System.Windows.Forms
Imports System.Drawing
Imports ICSharpCode.SharpZipLib.Zip.Compression.Streams

Partial Public Class BitmapToTiff
	Inherits System.Windows.Forms.Form
    Public Sub New()
        InitializeComponent()
    End Sub

    Private Sub Button1Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles button1.Click
        If openFileDialog1.ShowDialog() = DialogResult.OK Then textBox1.Text = openFileDialog1.FileName

    End Sub
    Private Sub Button2Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles button2.Click
        If saveFileDialog1.ShowDialog() = DialogResult.OK Then textBox2.Text = saveFileDialog1.FileName
    End Sub

    ''' <summary>
    ''' Inflates the whole input array through an InflaterInputStream into a growing MemoryStream
    ''' and returns its contents. Both source streams are closed in Finally whether inflation
    ''' succeeds or throws.
    ''' </summary>
    Public Shared Function DecompressBytes(ByVal bytes() As Byte) As Byte()
        Dim RetArray() As Byte
        Dim ms As New MemoryStream(bytes)
        Dim izis As New InflaterInputStream(ms)
        Try
            Dim outMs As New MemoryStream()
            izis.CopyTo(outMs)
            RetArray = outMs.ToArray()

        Catch ex As Exception
            Throw ex
        Finally
            izis.Close()
            ms.Close()
        End Try

        Return RetArray

    End Function
    Private Sub Button3Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles ownerButton1.Click
        Dim fs As New System.IO.FileStream(textBox1.Text, System.IO.FileMode.Open)
        Dim br As New BinaryReader(fs)
        Dim bw As BinaryWriter = Nothing
        Try
            fs.Seek(36, SeekOrigin.Begin)
            ' Only when all four signature bytes match is the output file created. Because And
            ' does not short-circuit, all four bytes are read even after the first mismatch.
            If br.ReadByte() = &H62 And br.ReadByte() = &H69 And br.ReadByte() = &H74 And br.ReadByte() = &H6D Then
                bw = New BinaryWriter(New System.IO.FileStream(textBox2.Text, System.IO.FileMode.Create))
                fs.Seek(92, SeekOrigin.Begin)
                Dim sSize As String = ""

                ' Builds the length as an eight-digit hex string, most significant byte first. For
                ' example, bytes 00 00 12 34 give "00001234", which is 4660.
                For b As Integer = 0 To 3
                    Dim c As Byte = br.ReadByte
                    ' Hex drops leading zeros, so a single digit is padded to two; otherwise byte
                    ' 05 would add just "5" and shift every later digit.
                    sSize &= IIf(Len(Hex(c)) = 1, "0" & Hex(c), Hex(c))

                Next

                Dim iSize As Integer = Convert.ToInt32(sSize, 16)
                fs.Seek(172, SeekOrigin.Begin)
                ' Sized from the header length; a length of zero gives an empty array and an empty
                ' output file.
                Dim icon(iSize - 1) As Byte
                br.Read(icon, 0, iSize)

                For i As Integer = 0 To UBound(icon)
                    bw.Write(icon(i))
                Next

            End If
        Finally
            br.Close()
            If bw IsNot Nothing Then bw.Close()
        End Try

    End Sub

End Class
