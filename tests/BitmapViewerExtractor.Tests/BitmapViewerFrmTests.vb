Imports System.Drawing
Imports System.IO
Imports System.Reflection
Imports System.Windows.Forms
Imports Xunit

Public Class BitmapViewerFrmTests
    Implements IDisposable

    Private ReadOnly Folder As String = Path.Combine(Path.GetTempPath, "BitmapViewerExtractor.Tests-" & Guid.NewGuid.ToString("N"))
    Private ReadOnly Viewer As New BitmapViewerFrm
    Private ReadOnly Captions As New List(Of String)

    ''' <summary>
    ''' The dialogs start in this test's folder, as after a first open and save (Mono's file dialog
    ''' would otherwise start in the last folder any program used, which may be gone).
    ''' </summary>
    Public Sub New()
        Directory.CreateDirectory(Folder)
        Viewer.Show()
        For Each Name As String In {"StartDirectoryOpen", "StartDirectorySave"}
            GetType(BitmapViewerFrm).GetField(Name, BindingFlags.NonPublic Or BindingFlags.Instance).SetValue(Viewer, Folder)
        Next
    End Sub

    Public Sub Dispose() Implements IDisposable.Dispose
        Viewer.Close()
    End Sub

    ''' <summary>
    ''' Runs Job while a timer answers the dialogs it opens: a file dialog gets FileName typed into
    ''' its name box, a message box's caption is kept; both are then accepted, after the tick, so
    ''' that a dialog opened by the answer is answered too. Past 20 answers a dialog is cancelled.
    ''' </summary>
    Private Sub Answering(ByVal FileName As String, ByVal Job As Action)
        Dim Ticker As New Timer With {.Interval = 100}
        AddHandler Ticker.Tick,
            Sub()
                Dim Dialog As Form = Application.OpenForms.Cast(Of Form).LastOrDefault(Function(Open) Open.Modal)
                If Dialog Is Nothing Then Return
                Dim NameBox As ComboBox = Dialog.Controls.OfType(Of ComboBox).FirstOrDefault(Function(Box) Box.GetType Is GetType(ComboBox) AndAlso Not Box.Text.EndsWith(")"))
                If NameBox Is Nothing Then Captions.Add(Dialog.Text) Else NameBox.Text = FileName
                If Captions.Count > 20 Then
                    Dialog.Close()
                Else
                    Dialog.BeginInvoke(New MethodInvoker(AddressOf Dialog.AcceptButton.PerformClick))
                End If
            End Sub
        Ticker.Start()
        Try
            Job()
        Finally
            Ticker.Dispose()
        End Try
    End Sub

    Private Sub OpenTag(ByVal TagPath As String)
        Answering(TagPath, Sub() Viewer.OpenBitmapMenu.PerformClick())
    End Sub

    Private Function Field(ByVal Name As String) As String
        Return Viewer.Controls(Name).Text
    End Function

    Private Function Preview() As Bitmap
        Return CType(Application.OpenForms.OfType(Of Bitmapview).Last.BitmapViewBox.Image, Bitmap)
    End Function

    Private Function SaveAs(ByVal FilterIndex As Integer, ByVal Name As String) As String
        Viewer.BitmapDialogSave.FilterIndex = FilterIndex
        Answering(Path.Combine(Folder, Name), Sub() Viewer.ExtractBtn.PerformClick())
        Return Viewer.BitmapDialogSave.FileName
    End Function

    <Fact>
    Public Sub OpenBitmap_ListsTheBitmapsAndPreviewsTheSelectedOne()
        OpenTag(MakeTag(Folder, "two.bitmap", NewBitmap(4, 4, 11), NewBitmap(8, 2, 6)))

        Assert.Equal(New Object() {"Bitmap 1", "Bitmap 2"}, Viewer.BitmapNumber.Items.Cast(Of Object))
        Assert.Equal({"4", "4", "1", "a8r8g8b8", "64"}, {Field("WidthTextBox"), Field("HeightTextBox"), Field("BitmapDepth"), Field("FormatTypeListBox"), Field("BitmapSizeText")})
        Assert.Equal(New Size(4, 4), Preview.Size)
        Assert.Equal(Color.Red.ToArgb, Preview.GetPixel(0, 0).ToArgb)
        Assert.Equal(Color.Blue.ToArgb, Preview.GetPixel(3, 3).ToArgb)

        Viewer.BitmapNumber.SelectedIndex = 1
        Assert.Equal({"8", "2", "r5g6b5", "64", "32"}, {Field("WidthTextBox"), Field("HeightTextBox"), Field("FormatTypeListBox"), Field("PixelOffTextBox"), Field("BitmapSizeText")})
        Assert.Equal(New Size(8, 2), Preview.Size)
        Assert.Empty(Captions)
    End Sub

    <Fact>
    Public Sub SaveBitmap_WritesEveryFormatAtTheBitmapsSize()
        OpenTag(MakeTag(Folder, "wall.bitmap", NewBitmap(4, 2, 11)))

        Dim Dds() As Byte = File.ReadAllBytes(SaveAs(1, "wall"))
        Assert.Equal(New Integer() {2, 4}, {BitConverter.ToInt32(Dds, 12), BitConverter.ToInt32(Dds, 16)})
        Dim Tga() As Byte = File.ReadAllBytes(SaveAs(3, "wall"))
        Assert.Equal(New Short() {4, 2}, {BitConverter.ToInt16(Tga, 12), BitConverter.ToInt16(Tga, 14)})
        For Each FilterIndex As Integer In {2, 4, 5, 6}
            Using Saved As New Bitmap(SaveAs(FilterIndex, "wall"))
                Assert.Equal(New Size(4, 2), Saved.Size)
            End Using
        Next
        Assert.Equal(Enumerable.Repeat("Finished", 6), Captions)
    End Sub

    ''' <summary>
    ''' The DDS header fields that the tag's format and type give: height, pixel format flags,
    ''' four-character code (a format number in the top byte when uncompressed), bits per pixel, red
    ''' mask and caps2. A saved cube map stays a cube map;
    ''' its preview is a strip of the six faces.
    ''' </summary>
    <Theory>
    <InlineData(6, 0, 4, &H40, &H17000000, 16, &HF800, 0)>
    <InlineData(14, 0, 4, 4, &H31545844, 0, 0, 0)>
    <InlineData(11, 2, 4, &H41, &H15000000, 32, &HFF0000, &HFE00)>
    Public Sub SaveBitmap_AsDdsWritesTheHeaderOfTheTagsFormat(ByVal Format As Integer, ByVal Type As Integer, ByVal Height As Integer, ByVal PixelFlags As Integer, ByVal FourCC As Integer, ByVal Bits As Integer, ByVal Red As Integer, ByVal Caps2 As Integer)
        OpenTag(MakeTag(Folder, "a.bitmap", NewBitmap(4, 4, Format, Type:=Type, Flags:=If(Format = 14, 3, 1))))
        Dim Dds() As Byte = File.ReadAllBytes(SaveAs(1, "a"))

        Assert.Equal(New Integer() {Height, PixelFlags, FourCC, Bits, Red, Caps2}, {12, 80, 84, 88, 92, 112}.Select(Function(Offset) BitConverter.ToInt32(Dds, Offset)))
        Assert.Equal(File.ReadAllBytes(Path.Combine(Folder, "a.bitmap")).Skip(172).Take(Dds.Length - 128), Dds.Skip(128))
        Assert.Equal(New Size(4, If(Type = 2, 24, 4)), Preview.Size)
    End Sub

    <Theory>
    <InlineData("larger pixel data")>
    <InlineData("empty")>
    <InlineData("p8-bump")>
    Public Sub OpenBitmap_RefusesATagNotSavedForUse(ByVal Kind As String)
        Dim Bitmap As TagBitmap = NewBitmap(4, 4, 11)
        If Kind = "empty" Then Bitmap.Pixels = New Byte() {}
        If Kind = "p8-bump" Then Bitmap.Format = 17
        Dim TagPath As String = MakeTag(Folder, "bad.bitmap", Bitmap)
        If Kind = "larger pixel data" Then
            Dim Tag() As Byte = File.ReadAllBytes(TagPath)
            Tag(115) = CByte(Tag(115) + 1)
            File.WriteAllBytes(TagPath, Tag)
        End If

        OpenTag(TagPath)
        Assert.Equal({"Warning!"}, Captions)
        Assert.False(Viewer.ExtractBtn.Enabled)
        Assert.False(Viewer.BitmapNumber.Enabled)
    End Sub

    <Fact>
    Public Sub About_ShowsTheAboutBox()
        Viewer.AboutMenu.PerformClick()
        Assert.True(Application.OpenForms.OfType(Of AboutFrm).Last.Visible)
    End Sub

End Class
