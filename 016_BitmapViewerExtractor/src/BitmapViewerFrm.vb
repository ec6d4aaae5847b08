' Reads a bitmap tag file into memory, decodes each bitmap's 48-byte record near the end of the
' file, and lets the user preview or export any one bitmap. Values parses the records into the
' form controls and caches each one as an "@"-joined string in ValueList; choosing a list entry
' restores those controls and calls BitmapViewAuto, which writes temp.dds and shows it. SaveFile
' serves both preview and extraction. It calls SaveHeader to write a DDS header, then appends
' pixel bytes copied out of BitmapBytes. Form fields carry state between these steps: the byte
' readers leave their results in Value, and FileName, DDSExtract and Extracted tell SaveFile and
' SaveHeader where to write and whether to keep volume and cube layouts or flatten them into a
' strip. VB file number 1 is the open tag and file number 2 is the output.
Option Explicit On

Imports DevIL
Imports DevIL.DevIL
Imports System.IO
Imports System.Runtime.InteropServices
Imports Microsoft.VisualBasic.Compatibility
Friend Class BitmapViewerFrm

    ''' <summary>
    ''' Entire tag file, loaded once per open; every byte reader indexes into it and SaveFile copies
    ''' pixel data out of it.
    ''' </summary>
    Dim BitmapBytes() As Byte
    Dim WidthValue As Short
    Dim HeightValue As Short
    ''' <summary>
    ''' Shared result register: SOFFloatToInteger, EOFFloatToInteger, EOFGetPixelData and
    ''' GetPixelData all store their result here, so each caller reads Value before the next reader
    ''' call overwrites it.
    ''' </summary>
    Dim Value As Long
    ''' <summary>
    ''' Bits written by FlagValueGet, least significant first; index 0 feeds the power-of-two
    ''' checkbox.
    ''' </summary>
    Dim FlagValues() As Integer
    Dim BitmCounter As Short
    Dim BitmapAmount As Short
    ''' <summary>
    ''' Fields of one ValueList entry; because each entry starts with "@", index 0 is empty and the
    ''' data fields are 1 to 17.
    ''' </summary>
    Dim ValueSplit() As String
    Dim PixelOffset As Integer
    Dim Counter As Integer
    Dim Counter2 As Integer
    ''' <summary>
    ''' True only during a user extraction; SaveFile shows the completion message from it, and
    ''' SaveHeader keeps real volume and cube layouts only when it and DDSExtract are both True.
    ''' </summary>
    Dim Extracted As Boolean
    ''' <summary>
    ''' True when the DDS written is itself the result (preview or the DDS filter); False when
    ''' SaveFile later converts temp.dds to another format.
    ''' </summary>
    Dim DDSExtract As Boolean
    Dim StartOffset As Integer 'the start of the pixel data
    Dim BitmapSize As Long         'size of the pixel data
    ''' <summary>
    ''' Path that SaveHeader and SaveFile write the DDS to; every caller sets it before calling
    ''' SaveFile.
    ''' </summary>
    Dim FileName As String
    ''' <summary>
    ''' Pixel buffer copied from BitmapBytes and written after the header; ReDim with bound
    ''' BitmapSize gives it BitmapSize + 1 elements.
    ''' </summary>
    Dim result() As Byte
    ''' <summary>
    ''' Folders the open and save dialogs start in; each one is updated to the folder last chosen.
    ''' </summary>
    Dim StartDirectoryOpen As String
    Dim StartDirectorySave As String


    ''' <summary>
    ''' DDS header flag bits for dwFlags. SaveHeader combines them by addition, which equals a
    ''' bitwise Or only while each bit is added once. For example, CAPS + HEIGHT + WIDTH +
    ''' PIXELFORMAT = &amp;H1007, and adding PITCH gives &amp;H100F.
    ''' </summary>
    Dim DDSD_CAPS As Integer = &H1
    Dim DDSD_HEIGHT As Integer = &H2
    Dim DDSD_WIDTH As Integer = &H4
    Dim DDSD_PITCH As Integer = &H8
    Dim DDSD_PIXELFORMAT As Integer = &H1000
    Dim DDSD_MIPMAPCOUNT As Integer = &H20000
    Dim DDSD_LINEARSIZE As Integer = &H80000
    Dim DDSD_DEPTH As Integer = &H800000

    ''' <summary>
    ''' Pixel-format flag bits that SaveHeader stores in dwPFFlags.
    ''' </summary>
    Dim DDPF_ALPHAPIXELS As Integer = &H1
    Dim DDPF_FOURCC As Integer = &H4
    Dim DDPF_RGB As Integer = &H40
    Dim DDPF_PALETTEINDEXED8 As Integer = &H200

    Dim DDSCAPS_COMPLEX As Integer = &H8
    Dim DDSCAPS_TEXTURE As Integer = &H1000
    Dim DDSCAPS_MIPMAP As Integer = &H400000

    ''' <summary>
    ''' Cube map bits; SaveHeader adds all six faces to DDSCAPS2_CUBEMAP when a cube map is kept as
    ''' such.
    ''' </summary>
    Dim DDSCAPS2_CUBEMAP As Integer = &H200
    Dim DDSCAPS2_CUBEMAP_POSITIVEX As Integer = &H400
    Dim DDSCAPS2_CUBEMAP_NEGATIVEX As Integer = &H800
    Dim DDSCAPS2_CUBEMAP_POSITIVEY As Integer = &H1000
    Dim DDSCAPS2_CUBEMAP_NEGATIVEY As Integer = &H2000
    Dim DDSCAPS2_CUBEMAP_POSITIVEZ As Integer = &H4000
    Dim DDSCAPS2_CUBEMAP_NEGATIVEZ As Integer = &H8000

    Dim DDSCAPS2_VOLUME As Integer = &H2000


    ''' <summary>
    ''' Header values rebuilt by each SaveHeader call. FilePut writes each Integer as four
    ''' little-endian bytes and each Long as eight.
    ''' </summary>
    Dim dwFlags As Integer
    Dim dwHeight As Integer
    Dim dwWidth As Integer
    Dim dwPitchOrLinearSize As Integer
    Dim dwDepth As Integer
    Dim dwMipMapCount As Integer
    Dim dwReserved1 As Integer = 0
    Dim ddsCaps1 As Long
    Dim ddsCaps2 As Long
    Dim dwReserved2 As Long = 0&
    ''' <summary>
    ''' Written into the header as the size of the pixel-format block.
    ''' </summary>
    Dim dwSize As Integer = 32
    Dim dwPFFlags As Integer
    ''' <summary>
    ''' FourCC text used for compressed output; uncompressed output uses dwFourCCI instead, as a
    ''' single byte placed last in the four-byte field.
    ''' </summary>
    Dim dwFourCCS As String
    Dim dwFourCCI As Integer
    Dim dwRGBBitCount As Integer
    Dim dwRBitMask As Long
    Dim dwGBitMask As Long
    Dim dwBBitMask As Long
    Dim dwRGBAlphaBitMask As Long

    
    ''' <summary>
    ''' Extraction stays off until a tag is opened and passes the checks in Values.
    ''' </summary>
    Private Sub Main_Load(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles MyBase.Load
        ExtractBtn.Enabled = False
        StartDirectoryOpen = "c:\program files\microsoft games\halo custom edition\tags"
        StartDirectorySave = "c:\program files\microsoft games\halo custom edition\tags"
    End Sub

    Public Sub OpenBitmapMenu_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles OpenBitmapMenu.Click
        'opens a bitmap tag for viewing
        Dim result As System.Windows.Forms.DialogResult

        BitmapDialogOpen.InitialDirectory = StartDirectoryOpen
        BitmapDialogOpen.DefaultExt = ".bitmap"

        BitmapDialogOpen.Filter = "Bitmap Tag (*.bitmap)|*.bitmap"
        BitmapDialogOpen.Title = "Select Bitmap Tag"

        result = BitmapDialogOpen.ShowDialog()
        If (result = Windows.Forms.DialogResult.Cancel) Then
            Exit Sub
        End If

        ' Both lists are emptied so that ValueList index i stays aligned with BitmapNumber item i
        ' for the new tag.
        BitmapNumber.Items.Clear()
        ValueList.Items.Clear()

        ' The whole file is read into BitmapBytes, which is sized from LOF so that FileGet fills
        ' it exactly.
        FileOpen(1, BitmapDialogOpen.FileName, OpenMode.Binary, OpenAccess.Default, OpenShare.Default, -1)
        ReDim BitmapBytes(LOF(1) - 1)

        FileGet(1, BitmapBytes)
       
        ' File 1 must stay open while Values runs, because its end-relative reads use LOF(1);
        ' Finally closes the file even if parsing throws.
        Try
            Values()
        Finally
            FileClose(1)
        End Try
        CurrentBitmapLbl.Text = "Current Bitmap: " & Path.GetFileName(BitmapDialogOpen.FileName)
        Bitmapview.Text = "Bitmap View: " & System.IO.Path.GetFileName(BitmapDialogOpen.FileName)
        StartDirectoryOpen = System.IO.Path.GetDirectoryName(BitmapDialogOpen.FileName)

    End Sub

    ''' <summary>
    ''' Reads the bitmap count as a big-endian 16-bit number at byte 162, then visits each bitmap's
    ''' 48-byte record counted back from the end of the file, so the last bitmap occupies the final
    ''' 48 bytes. For BitmapAmount = 3 and BitmCounter = 0 the base is 96, so width comes from bytes
    ''' LOF-140 (high) and LOF-139 (low).
    ''' </summary>
    Private Sub Values()
        'gets all the values from the tag

        SOFFloatToInteger(162)

        BitmapAmount = Value
        BitmCounter = 0
        Do Until BitmCounter = BitmapAmount
            'check if currentbitmap = value of bitmaps      
            BitmapNumber.Items.Add("Bitmap " & BitmCounter + 1)
            
            EOFFloatToInteger(LOF(1), 48 * (BitmapAmount - BitmCounter - 1) + 43)
            WidthTextBox.Text = Value

            EOFFloatToInteger(LOF(1), 48 * (BitmapAmount - BitmCounter - 1) + 41)
            HeightTextBox.Text = Value

            EOFFloatToInteger(LOF(1), 48 * (BitmapAmount - BitmCounter - 1) + 39)
            BitmapDepth.Text = Value

            EOFFloatToInteger(LOF(1), 48 * (BitmapAmount - BitmCounter - 1) + 37)
            ' Type and format are stored as list indexes; types 1 and 2 are the ones later sized
            ' and written as strips.
            BitmTypeListBox.SelectedIndex = Value

            EOFFloatToInteger(LOF(1), 48 * (BitmapAmount - BitmCounter - 1) + 35)
            FormatTypeListBox.SelectedIndex = Value

            EOFFloatToInteger(LOF(1), 48 * (BitmapAmount - BitmCounter - 1) + 33)

            ' Splits the flags word into six bits, bit 0 first; a flags value of 10 checks
            ' Compressed and Swizzled and clears the rest.
            FlagValueGet(6, Value, 6)

            PwrOfTwoFlag.CheckState = FlagValues(0)
            CompressedFlag.CheckState = FlagValues(1)
            PalletizedFlag.CheckState = FlagValues(2)
            SwizzledFlag.CheckState = FlagValues(3)
            LinearFlag.CheckState = FlagValues(4)
            v16u16Flag.CheckState = FlagValues(5)

            EOFFloatToInteger(LOF(1), 48 * (BitmapAmount - BitmCounter - 1) + 31)
            RegPXTextBox.Text = Value

            EOFFloatToInteger(LOF(1), 48 * (BitmapAmount - BitmCounter - 1) + 29)
            RegPYTextBox.Text = Value

            EOFFloatToInteger(LOF(1), 48 * (BitmapAmount - BitmCounter - 1) + 27)
            MipmapTextBox.Text = Value

            ' Pixel offset and size are four-byte big-endian values, read forward from the given
            ' end-relative position.
            EOFGetPixelData(LOF(1), 48 * (BitmapAmount - BitmCounter - 1) + 24)
            PixelOffTextBox.Text = Value

            EOFGetPixelData(LOF(1), 48 * (BitmapAmount - BitmCounter - 1) + 20)
            BitmapSizeText.Text = Value
            ' Bytes 112 to 115 from the start hold one value shared by every bitmap; the checks
            ' below compare it with the bitmap size.
            GetPixelData(112)
            PixelDataTxt.Text = Value

            ' Caching the record means switching bitmaps needs no re-parse; the field order here
            ' must match the indexes used in BitmapNumber_SelectedIndexChanged.
            ValueList.Items.Add("@" & WidthTextBox.Text _
                                & "@" & HeightTextBox.Text _
                                & "@" & BitmapDepth.Text _
                                & "@" & BitmTypeListBox.SelectedIndex _
                                & "@" & FormatTypeListBox.SelectedIndex _
                                & "@" & PwrOfTwoFlag.CheckState _
                                & "@" & CompressedFlag.CheckState _
                                & "@" & PalletizedFlag.CheckState _
                                & "@" & SwizzledFlag.CheckState _
                                & "@" & LinearFlag.CheckState _
                                & "@" & v16u16Flag.CheckState _
                                & "@" & RegPXTextBox.Text _
                                & "@" & RegPYTextBox.Text _
                                & "@" & MipmapTextBox.Text _
                                & "@" & PixelOffTextBox.Text _
                                & "@" & BitmapSizeText.Text _
                                & "@" & PixelDataTxt.Text)
            BitmCounter = BitmCounter + 1
        Loop

        ' The checks use the last record parsed. With one bitmap, its size must equal the value at
        ' byte 112, because the first branch rejects a smaller size and the second a larger one.
        ' With several bitmaps, only a size above that value or a size of zero is rejected. Format
        ' index 17 is refused.
        If (BitmapAmount = 1) And (CLng(BitmapSizeText.Text) < CLng(PixelDataTxt.Text)) Then
            MessageBox.Show("WARNING! Bitmaps must be saved in guerilla before use in this program!", "Warning!", MessageBoxButtons.OK)
            ExtractBtn.Enabled = False
            ToolStripMenuExtract.Enabled = False
            BitmapNumber.Enabled = False
        ElseIf (CLng(BitmapSizeText.Text) > CLng(PixelDataTxt.Text)) Or (CLng(BitmapSizeText.Text) = 0) Then
            MessageBox.Show("WARNING! Bitmaps must be saved in guerilla before use in this program!", "Warning!", MessageBoxButtons.OK)
            ExtractBtn.Enabled = False
            ToolStripMenuExtract.Enabled = False
            BitmapNumber.Enabled = False
        ElseIf FormatTypeListBox.SelectedIndex = 17 Then
            MessageBox.Show("p8-bump format not supported.", "Warning!", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            ExtractBtn.Enabled = False
            ToolStripMenuExtract.Enabled = False
            BitmapNumber.Enabled = False
        Else
            ' Selecting the first bitmap raises SelectedIndexChanged, which fills the controls and
            ' draws the preview.
            BitmapNumber.SelectedIndex = 0
            ExtractBtn.Enabled = True
            ToolStripMenuExtract.Enabled = True
            BitmapNumber.Enabled = True
        End If

    End Sub

    ''' <summary>
    ''' Restores the controls from the cached string, then previews; CShort turns the stored
    ''' CheckState text back into a number.
    ''' </summary>
    Private Sub BitmapNumber_SelectedIndexChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles BitmapNumber.SelectedIndexChanged
        'shows the values for different bitmaps

        ValueSplit = Split(VB6.GetItemString(ValueList, BitmapNumber.SelectedIndex), "@")

        WidthTextBox.Text = ValueSplit(1)
        HeightTextBox.Text = ValueSplit(2)
        BitmapDepth.Text = ValueSplit(3)
        BitmTypeListBox.SelectedIndex = ValueSplit(4)
        FormatTypeListBox.SelectedIndex = ValueSplit(5)

        PwrOfTwoFlag.CheckState = CShort(ValueSplit(6))
        CompressedFlag.CheckState = CShort(ValueSplit(7))
        PalletizedFlag.CheckState = CShort(ValueSplit(8))
        SwizzledFlag.CheckState = CShort(ValueSplit(9))
        LinearFlag.CheckState = CShort(ValueSplit(10))
        v16u16Flag.CheckState = CShort(ValueSplit(11))

        RegPXTextBox.Text = ValueSplit(12)
        RegPYTextBox.Text = ValueSplit(13)
        MipmapTextBox.Text = ValueSplit(14)
        PixelOffTextBox.Text = ValueSplit(15)
        BitmapSizeText.Text = ValueSplit(16)
        PixelDataTxt.Text = ValueSplit(17)

        BitmapViewAuto()

    End Sub

    ''' <summary>
    ''' Writes the selected bitmap to temp.dds beside the executable with DDSExtract True and
    ''' Extracted False, which makes SaveHeader flatten volumes and cube maps into one tall 2D
    ''' strip. The preview box is sized the same way, so a cube map 64 high gets a 384-pixel box and
    ''' a window height of 459.
    ''' </summary>
    Private Sub BitmapViewAuto()


        FileName = AppDomain.CurrentDomain.BaseDirectory + "temp.dds"
        ' The old file is removed because binary-mode FileOpen does not truncate, so bytes from a
        ' longer earlier file would otherwise remain.
        If (System.IO.File.Exists(FileName)) = True Then
            My.Computer.FileSystem.DeleteFile(FileName, Microsoft.VisualBasic.FileIO.UIOption.OnlyErrorDialogs, _
            Microsoft.VisualBasic.FileIO.RecycleOption.DeletePermanently)
        End If
        DDSExtract = True
        Extracted = False

        ' Repaints the form before the file work holds the UI thread.
        Me.Update()
        SaveFile()

        Dim TempImg As Bitmap = Nothing


        Bitmapview.BitmapViewBox.Width = WidthTextBox.Text
        ' Volume height is multiplied by depth and cube height by six, matching the strip heights
        ' set in SaveHeader cases 4 and 5.
        If BitmTypeListBox.SelectedIndex = 1 Then
            Bitmapview.BitmapViewBox.Height = HeightTextBox.Text * BitmapDepth.Text

        ElseIf BitmTypeListBox.SelectedIndex = 2 Then
            Bitmapview.BitmapViewBox.Height = HeightTextBox.Text * 6
        Else
            Bitmapview.BitmapViewBox.Height = HeightTextBox.Text
        End If

        Bitmapview.Width = Bitmapview.BitmapViewBox.Width + 42

        Bitmapview.Height = Bitmapview.BitmapViewBox.Height + 75

        TempImg = LoadBitmap(FileName)
        ' The previous image is disposed only after the box points at the new one, so the box
        ' never holds a disposed image.
        Dim OldImg As Image = Bitmapview.BitmapViewBox.Image
        Bitmapview.BitmapViewBox.Image = TempImg
        If OldImg IsNot Nothing Then
            OldImg.Dispose()
        End If
        Bitmapview.Show()
      

    End Sub

    ''' <summary>
    ''' Filter 1 writes the DDS straight to the chosen path. The other filters write temp.dds with
    ''' DDSExtract False, and SaveFile then converts it with the DevIL LoadBitmap and SaveBitmap
    ''' calls.
    ''' </summary>
    Private Sub ExtractBtn_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ExtractBtn.Click
        'saves the file


        Dim result As Windows.Forms.DialogResult

        BitmapDialogSave.InitialDirectory = StartDirectorySave

        BitmapDialogSave.Filter = "DDS File (*.dds)|*.dds|TIFF File (*.tif)|*.tif|TGA File (*.tga)|*.tga|BMP File (*.bmp)|*.bmp|JPEG File (*.jpg)|*.jpg|PNG File (*.png)|*.png"
        BitmapDialogSave.Title = "Save File To..."

        If BitmapAmount > 1 Then
            ' With several bitmaps, the list entry text such as "Bitmap 2" is appended, so exports
            ' from one tag get distinct default names.
            BitmapDialogSave.FileName = System.IO.Path.GetFileNameWithoutExtension(BitmapDialogOpen.FileName) & " " & BitmapNumber.SelectedItem.ToString
        Else
            BitmapDialogSave.FileName = System.IO.Path.GetFileNameWithoutExtension(BitmapDialogOpen.FileName)
        End If
        result = BitmapDialogSave.ShowDialog()

        If (result = Windows.Forms.DialogResult.Cancel) Then
            Exit Sub
        End If

        StartDirectorySave = System.IO.Path.GetDirectoryName(BitmapDialogSave.FileName)
        Extracted = True


        If BitmapDialogSave.FilterIndex = 1 Then
            FileName = BitmapDialogSave.FileName
            ' Deleted first because binary-mode FileOpen does not truncate an existing file.
            If System.IO.File.Exists(FileName) = True Then

                My.Computer.FileSystem.DeleteFile(FileName, Microsoft.VisualBasic.FileIO.UIOption.OnlyErrorDialogs, _
                                              Microsoft.VisualBasic.FileIO.RecycleOption.DeletePermanently)

            End If

            DDSExtract = True
            Me.Update()
            SaveFile()
        Else
            FileName = AppDomain.CurrentDomain.BaseDirectory + "\temp.dds"
            If System.IO.File.Exists(FileName) = True Then

                My.Computer.FileSystem.DeleteFile(FileName, Microsoft.VisualBasic.FileIO.UIOption.OnlyErrorDialogs, _
                                              Microsoft.VisualBasic.FileIO.RecycleOption.DeletePermanently)

            End If

            DDSExtract = False

            Me.Update()
            SaveFile()
        End If

    End Sub


    ''' <summary>
    ''' Reads a big-endian 16-bit value ending Offset bytes before the end: the low byte is at
    ''' FileLength - Offset and the high byte is just before it. Bytes 01 02 there give 258. The
    ''' result goes to Value.
    ''' </summary>
    Public Function EOFFloatToInteger(ByVal FileLength As Long, ByRef Offset As Long) As Long
        'the difference between the two float to int functions is where the offset is measured from
        Value = BitmapBytes(FileLength - Offset) + (BitmapBytes(FileLength - Offset - 1) * 256)

    End Function

    ''' <summary>
    ''' Reads a big-endian 16-bit value at Offset, counted from the start of the file, into Value.
    ''' </summary>
    Public Function SOFFloatToInteger(ByRef Offset As Long) As Long


        Value = BitmapBytes(Offset) * 256 + BitmapBytes(Offset + 1)


    End Function

    'gets the pixel data 
    Public Function EOFGetPixelData(ByVal FileLength As Long, ByRef Offset As Long) As Long

        ' Reads four bytes forward from FileLength - Offset as a big-endian unsigned number; the
        ' sum is computed as Double and stored in the Long Value, so bytes 00 00 01 00 give 256.
        Dim Byte1 As Byte
        Dim Byte2 As Byte
        Dim Byte3 As Byte
        Dim Byte4 As Byte

        Byte1 = BitmapBytes(FileLength - Offset)
        Byte2 = BitmapBytes(FileLength - Offset + 1)
        Byte3 = BitmapBytes(FileLength - Offset + 2)
        Byte4 = BitmapBytes(FileLength - Offset + 3)
       

        Value = Byte4 + Byte3 * 256.0 + Byte2 * 256 ^ 2 + Byte1 * 256 ^ 3

    End Function

    ''' <summary>
    ''' Same four-byte big-endian read as EOFGetPixelData, but with Offset counted from the start of
    ''' the file.
    ''' </summary>
    Public Function GetPixelData(ByRef Offset As Long) As Long

        Dim Byte1 As Byte
        Dim Byte2 As Byte
        Dim Byte3 As Byte
        Dim Byte4 As Byte

        Byte1 = BitmapBytes(Offset)
        Byte2 = BitmapBytes(Offset + 1)
        Byte3 = BitmapBytes(Offset + 2)
        Byte4 = BitmapBytes(Offset + 3)


        Value = Byte4 + Byte3 * 256.0 + Byte2 * 256 ^ 2 + Byte1 * 256 ^ 3

    End Function

    ''' <summary>
    ''' Stores the low FlagAmount bits of DecimalNumber into FlagValues, least significant first, by
    ''' repeated Mod 2 and integer division. The Counter argument is reset to 0 before use. Because
    ''' DecimalNumber is ByRef, the caller's variable ends up shifted right by FlagAmount bits; with
    ''' 6 and 10 the result is 0,1,0,1,0,0 and the caller's variable becomes 0.
    ''' </summary>
    Public Function FlagValueGet(ByVal Counter As Long, ByRef DecimalNumber As Integer, ByRef FlagAmount As Integer) As Integer
        'converts decimal numbers to binary

        Counter = 0
        ' An upper bound of FlagAmount gives FlagAmount + 1 elements; only the first FlagAmount
        ' are set.
        ReDim FlagValues(FlagAmount)

        Do Until Counter = FlagAmount
            If DecimalNumber Mod 2 Then
                FlagValues(Counter) = "1"
            Else
                FlagValues(Counter) = "0"
            End If

            DecimalNumber = DecimalNumber \ 2

            Counter = Counter + 1
        Loop
    End Function


    Public Sub Exit_Renamed_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Exit_Renamed.Click
        Me.Dispose()
    End Sub
    ''' <summary>
    ''' Closes the default instances of the about form and the preview form so they do not outlive
    ''' this one.
    ''' </summary>
    Private Sub BitmapViewerFrm_FormClosed(ByVal sender As System.Object, ByVal e As System.Windows.Forms.FormClosedEventArgs) Handles Me.FormClosed
        'ensures that all forms are closed when exit is selected
        AboutFrm.Close()
        Bitmapview.Close()
        Me.Dispose()
    End Sub

    ''' <summary>
    ''' Writes FileName as a complete DDS. SaveHeader first writes the header on file number 2 and
    ''' closes it; then the file is reopened and the pixel bytes are placed from position 128. The
    ''' source range starts at StartOffset + 172 + the pixel offset into the tag, where StartOffset
    ''' is the big-endian value at byte 92. The form controls must already hold the selected
    ''' bitmap's values.
    ''' </summary>
    Public Sub SaveFile()
        'writes and extracts the header, then the pixel data
        BitmapSize = BitmapSizeText.Text

        StartOffset = 0
        GetPixelData(92)
        StartOffset = Value

        SaveHeader(FileName, _
        FormatTypeListBox.SelectedIndex, _
        BitmTypeListBox.SelectedIndex, _
        MipmapTextBox.Text, _
        HeightTextBox.Text, _
        WidthTextBox.Text, _
        BitmapDepth.Text, _
        CompressedFlag.Checked, _
        DDSExtract, _
        Extracted)

        FileOpen(2, FileName, OpenMode.Binary, OpenAccess.Default, OpenShare.Default, -1)

        ' Seek positions in VB file I/O are 1-based, so position 128 is byte index 127.
        Seek(2, 128)
        Counter = 0
        Counter2 = 0
        ReDim result(BitmapSize)
        Try
            ' The source index is the bitmap's pixel offset plus the start offset plus 172, minus
            ' one: that byte lands on the header's last byte (Seek 128), so one byte more than the
            ' bitmap's size is copied. If the range runs past the end of the tag, Array.Copy throws
            ' and extraction stays disabled until another tag is opened.
            Array.Copy(BitmapBytes, CInt(PixelOffTextBox.Text - 1 + StartOffset + 172), result, 0, BitmapSize + 1)
        Catch ex As Exception
            MessageBox.Show("Exception Information: " & vbNewLine & ex.ToString & vbNewLine & vbNewLine & "Bitmap MUST be saved in guerilla before extraction!", "Exception!", MessageBoxButtons.OK, MessageBoxIcon.Exclamation, MessageBoxDefaultButton.Button1)
            FileClose(2)
            ExtractBtn.Enabled = False
            ToolStripMenuExtract.Enabled = False
            BitmapNumber.Enabled = False
            Exit Sub
        End Try


        FilePut(2, result)
        FileClose(2)


        ' For non-DDS output, temp.dds is decoded with DevIL and saved to the user's path after
        ' any existing file there is removed.
        If DDSExtract = False Then
            If (System.IO.File.Exists(BitmapDialogSave.FileName)) = True Then

                My.Computer.FileSystem.DeleteFile(BitmapDialogSave.FileName, Microsoft.VisualBasic.FileIO.UIOption.OnlyErrorDialogs, _
                                              Microsoft.VisualBasic.FileIO.RecycleOption.DeletePermanently)

            End If

            Dim temp As Bitmap
            temp = LoadBitmap(AppDomain.CurrentDomain.BaseDirectory + "\temp.dds")
            SaveBitmap(BitmapDialogSave.FileName, temp)
        End If


        ' Only a user extraction reports completion; previews pass Extracted as False.
        If Extracted = True Then
            MessageBox.Show("Done!", "Finished", MessageBoxButtons.OK)
        End If

        End Sub


        Private Sub AboutMenu_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles AboutMenu.Click
            AboutFrm.Show()

        End Sub

        Private Sub ToolStripMenuItem1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ToolStripMenuExtract.Click
            ExtractBtn_Click(sender, e)
        End Sub
    ''' <summary>
    ''' Writes the DDS header field by field to file number 2 and closes it, leaving SaveFile to
    ''' append the pixels. Types 1 and 2 become strip types 4 and 5 unless DDSExtract and Extracted
    ''' are both True, so only a DDS export keeps a real volume or cube map. dwFlags and ddsCaps1
    ''' are reset at the top and then built up by addition, so each call starts fresh for those
    ''' fields.
    ''' </summary>
    Public Function SaveHeader(ByVal Filename As String, ByVal ImageFormat As Integer, ByVal BitmapType As Integer, ByVal MipmapAmount As Integer, ByVal BitmapHeight As Integer, ByVal BitmapWidth As Integer, ByVal BitmapDepth As Integer, ByVal Compressed As Boolean, ByVal DDSExtract As Boolean, ByVal Extracted As Boolean) As Integer

        'this writes the header, containing information about the images properties
        FileOpen(2, Filename, OpenMode.Binary, OpenAccess.Default, OpenShare.Default, -1)

        dwFlags = DDSD_CAPS + DDSD_PIXELFORMAT + DDSD_WIDTH + DDSD_HEIGHT

        dwHeight = BitmapHeight
        dwWidth = BitmapWidth
        dwPitchOrLinearSize = 0
        dwDepth = BitmapDepth

        ddsCaps1 = DDSCAPS_TEXTURE

        ' Example: a 3D texture 32 high and 4 deep, when previewed, turns into type 4 and gets a
        ' dwHeight of 128 below.
        If BitmapType = 1 Then
            If DDSExtract = False Or Extracted = False Then
                BitmapType = 4
            End If
        End If
        If BitmapType = 2 Then
            If DDSExtract = False Or Extracted = False Then
                BitmapType = 5
            End If
        End If


        Select Case BitmapType
            Case 0   ' 2d texture      
                dwMipMapCount = MipmapAmount
                If MipmapAmount > 0 Then
                    ddsCaps1 = ddsCaps1 + DDSCAPS_MIPMAP
                End If
                ddsCaps2 = 0&

            Case 1   ' 3D Texture
                dwMipMapCount = 0
                dwFlags = dwFlags + DDSD_DEPTH
                ddsCaps1 = ddsCaps1 + DDSCAPS_COMPLEX
                ddsCaps2 = DDSCAPS2_VOLUME

            Case 2   ' cubemap
                dwMipMapCount = 0
                ddsCaps1 = ddsCaps1 + DDSCAPS_COMPLEX
                ddsCaps2 = DDSCAPS2_CUBEMAP + _
                            DDSCAPS2_CUBEMAP_POSITIVEX + _
                            DDSCAPS2_CUBEMAP_NEGATIVEX + _
                            DDSCAPS2_CUBEMAP_POSITIVEY + _
                            DDSCAPS2_CUBEMAP_NEGATIVEY + _
                            DDSCAPS2_CUBEMAP_POSITIVEZ + _
                            DDSCAPS2_CUBEMAP_NEGATIVEZ

            Case 3   ' sprite
                dwMipMapCount = MipmapAmount
                If MipmapAmount > 0 Then
                    ddsCaps1 = ddsCaps1 + DDSCAPS_MIPMAP
                End If
                ddsCaps2 = 0&

            Case 4   ' 3d texture extracted as a 2d strip
                dwMipMapCount = MipmapAmount
                If MipmapAmount > 0 Then
                    ddsCaps1 = ddsCaps1 + DDSCAPS_MIPMAP
                End If
                ddsCaps2 = 0&
                dwHeight = dwHeight * dwDepth

            Case 5   ' cubemap extracted as a 2d strip
                dwMipMapCount = MipmapAmount

                If MipmapAmount > 0 Then
                    ddsCaps1 = ddsCaps1 + DDSCAPS_MIPMAP
                End If
                ddsCaps2 = 0&
                dwHeight = dwHeight * 6

        End Select

        ' Formats without a Case leave dwPFFlags, dwFourCCI and dwRGBBitCount as the previous call
        ' set them. Uncompressed cases add DDSD_PITCH and DXT cases add DDSD_LINEARSIZE, while
        ' dwPitchOrLinearSize is written as 0.
        Select Case ImageFormat
            Case 0   ' Alpha
                dwPFFlags = &H2
                dwFourCCI = 28
                dwRGBBitCount = 8
                dwFlags = dwFlags + DDSD_PITCH

            Case 1   ' yuv
                dwPFFlags = &H20000
                dwFourCCI = 28
                dwRGBBitCount = 8
                dwFlags = dwFlags + DDSD_PITCH

            Case 2   ' ay8
                dwPFFlags = &H20000
                dwFourCCI = 28
                dwRGBBitCount = 8
                dwFlags = dwFlags + DDSD_PITCH
                dwMipMapCount = 0
                ddsCaps1 = ddsCaps1 - DDSCAPS_MIPMAP


            Case 3   ' Alpha / Luminance
                dwPFFlags = &H20001
                dwFourCCI = 28
                dwRGBBitCount = 8
                dwFlags = dwFlags + DDSD_PITCH

            Case 6   '' R5G6B5
                dwPFFlags = DDPF_RGB
                dwFourCCI = 23
                dwRGBBitCount = 16
                dwFlags = dwFlags + DDSD_PITCH


            Case 8   '' A1R5G5B5
                dwPFFlags = DDPF_RGB
                dwPFFlags = dwPFFlags + DDPF_ALPHAPIXELS
                dwFourCCI = 25
                dwRGBBitCount = 16
                dwFlags = dwFlags + DDSD_PITCH

            Case 9   '' A4R4G4B4
                dwPFFlags = DDPF_RGB
                dwPFFlags = dwPFFlags + DDPF_ALPHAPIXELS
                dwFourCCI = 26
                dwRGBBitCount = 16
                dwFlags = dwFlags + DDSD_PITCH


            Case 10   '' X8R8G8B8
                dwPFFlags = DDPF_RGB
                dwFourCCI = 22
                dwRGBBitCount = 32
                dwFlags = dwFlags + DDSD_PITCH

            Case 11  '' A8R8G8B8
                dwPFFlags = DDPF_RGB
                dwPFFlags = dwPFFlags + DDPF_ALPHAPIXELS
                dwFourCCI = 21
                dwRGBBitCount = 32
                dwFlags = dwFlags + DDSD_PITCH

            Case 14  ''DXT1
                dwPFFlags = DDPF_FOURCC
                dwFourCCS = "DXT1"
                dwRGBBitCount = 0
                dwFlags = dwFlags + DDSD_LINEARSIZE

            Case 15   '' DXT3
                dwPFFlags = DDPF_FOURCC
                dwFourCCS = "DXT3"
                dwRGBBitCount = 0
                dwFlags = dwFlags + DDSD_LINEARSIZE

            Case 16  '' DXT5
                dwPFFlags = DDPF_FOURCC
                dwFourCCS = "DXT5"
                dwRGBBitCount = 0
                dwFlags = dwFlags + DDSD_LINEARSIZE

            Case 17  ' DEV1 Palettized 
                dwPFFlags = DDPF_RGB
                dwFourCCI = 41
                dwRGBBitCount = 8
                dwFlags = dwFlags + DDSD_PITCH + DDPF_PALETTEINDEXED8


        End Select

        ' The magic text is written without a length prefix (the False argument), followed by the
        ' four bytes 7C 00 00 00, which read as 124 in a little-endian Integer.
        FilePut(2, "DDS ", , False)
        BytePut(&H7C, &H0, &H0, &H0)
        FilePut(2, dwFlags)
        FilePut(2, dwHeight)
        FilePut(2, dwWidth)
        FilePut(2, dwPitchOrLinearSize)
        FilePut(2, dwDepth)
        FilePut(2, dwMipMapCount)

        ' Eleven reserved Integers, which make 44 zero bytes.
        Counter = 0
        Do Until Counter = 11
            FilePut(2, dwReserved1)
            Counter = Counter + 1
        Loop
        FilePut(2, dwSize)
        FilePut(2, dwPFFlags)

        ' Compressed comes from the form's checkbox rather than from ImageFormat, and it chooses
        ' between the text FourCC and the single-byte code.
        If Compressed = True Then
            FilePut(2, dwFourCCS, , False)
        Else
            BytePut(&H0, &H0, &H0, dwFourCCI)
        End If

        FilePut(2, dwRGBBitCount)

        ' RGBMasks writes the four channel masks, 16 bytes for each listed format. The fixed bytes
        ' after it read as little-endian &H401008, which is the sum of the TEXTURE, COMPLEX and
        ' MIPMAP caps constants above.
        RGBMasks(ImageFormat)
        BytePut(&H8, &H10, &H40, &H0)

        ' The first two branches write four bytes; the last writes the Long ddsCaps2 through
        ' FilePut, which takes eight.
        If ddsCaps2 = 0& Then
            BytePut(&H0, &H0, &H0, &H0)
        ElseIf BitmapType = 1 Then
            BytePut(&H0, &H0, &H20, &H0)
        Else
            FilePut(2, ddsCaps2)
        End If

        FilePut(2, dwReserved2)

        FileClose(2)

    End Function

    ''' <summary>
    ''' Writes four single bytes to file number 2 in argument order, so a little-endian Integer is
    ''' passed least significant byte first; file 2 must already be open. CByte throws for values
    ''' outside 0 to 255.
    ''' </summary>
    Public Function BytePut(ByVal a As Integer, ByVal b As Integer, ByVal c As Integer, ByVal d As Integer) As Integer

        FilePut(2, CByte(a))
        FilePut(2, CByte(b))
        FilePut(2, CByte(c))
        FilePut(2, CByte(d))
    End Function

    ''' <summary>
    ''' Writes the red, green, blue and alpha masks as four little-endian Integers, one BytePut call
    ''' each; the DXT and palettized cases write 16 zero bytes. A format with no Case writes
    ''' nothing, so every later header byte lands 16 bytes earlier.
    ''' </summary>
    Public Function RGBMasks(ByVal ImageFormat As Integer) As Integer

        'sets the mask values for the bitmap
        Select Case ImageFormat

            Case 0   ' Alpha
                BytePut(&H0, &H0, &H0, &H0)
                BytePut(&H0, &H0, &H0, &H0)
                BytePut(&H0, &H0, &H0, &H0)
                BytePut(&HFF, &H0, &H0, &H0)


            Case 1   ' yuv
                BytePut(&HFF, &H0, &H0, &H0)
                BytePut(&H0, &H0, &H0, &H0)
                BytePut(&H0, &H0, &H0, &H0)
                BytePut(&H0, &H0, &H0, &H0)

            Case 2   ' ay8
                BytePut(&HFF, &H0, &H0, &H0)
                BytePut(&HFF, &H0, &H0, &H0)
                BytePut(&HFF, &H0, &H0, &H0)
                BytePut(&HFF, &H0, &H0, &H0)


            Case 3   ' Alpha / Luminance
                BytePut(&HFF, &H0, &H0, &H0)
                BytePut(&H0, &H0, &H0, &H0)
                BytePut(&H0, &H0, &H0, &H0)
                BytePut(&H0, &HFF, &H0, &H0)

            Case 6   '' R5G6B5
                BytePut(&H0, &HF8, &H0, &H0)
                BytePut(&HE0, &H7, &H0, &H0)
                BytePut(&H1F, &H0, &H0, &H0)
                BytePut(&H0, &H0, &H0, &H0)

            Case 8   '' A1R5G5B5
                BytePut(&H0, &H7C, &H0, &H0)
                BytePut(&HE0, &H3, &H0, &H0)
                BytePut(&H1F, &H0, &H0, &H0)
                BytePut(&H0, &H80, &H0, &H0)

            Case 9   '' A4R4G4B4
                BytePut(&H0, &HF, &H0, &H0)
                BytePut(&HF0, &H0, &H0, &H0)
                BytePut(&HF, &H0, &H0, &H0)
                BytePut(&H0, &HF0, &H0, &H0)

            Case 10   '' X8R8G8B8
                BytePut(&H0, &H0, &HFF, &H0)
                BytePut(&H0, &HFF, &H0, &H0)
                BytePut(&HFF, &H0, &H0, &H0)
                BytePut(&H0, &H0, &H0, &H0)


            Case 11  '' A8R8G8B8
                BytePut(&H0, &H0, &HFF, &H0)
                BytePut(&H0, &HFF, &H0, &H0)
                BytePut(&HFF, &H0, &H0, &H0)
                BytePut(&H0, &H0, &H0, &HFF)


            Case 14  ''DXT1
                Counter = 0
                Do Until Counter = 4
                    BytePut(&H0, &H0, &H0, &H0)
                    Counter = Counter + 1
                Loop


            Case 15   '' DXT3
                Counter = 0
                Do Until Counter = 4
                    BytePut(&H0, &H0, &H0, &H0)
                    Counter = Counter + 1
                Loop


            Case 16  '' DXT5
                Counter = 0
                Do Until Counter = 4
                    BytePut(&H0, &H0, &H0, &H0)
                    Counter = Counter + 1
                Loop


            Case 17  ' DEV1 Palettized 
                BytePut(&H0, &H0, &H0, &H0)
                BytePut(&H0, &H0, &H0, &H0)
                BytePut(&H0, &H0, &H0, &H0)
                BytePut(&H0, &H0, &H0, &H0)

        End Select

    End Function
End Class
