' Converts one tag's metadata from a loaded Map into a standalone tag file, following an XML
' script of commands. ParseScript walks the script with an XmlCommandParser. Each <Struct> loads a
' block array from the map into a TagStructure slot of MetaStruct, and the later commands edit the
' current block in memory: swaps, clears, replacements, tag references and raw-data pulls. Nested
' structs are linked through ParentStructureID, and when the script ends every slot from 0 to
' LastID is written, in ID order, after a 64-byte header. In recursive mode, tags found by
' "tagref" are pushed onto RecursiveTagsList and the outer loop converts them one pass each. The
' small Get* readers pull one attribute from a script's Tag or ToolType element.
Imports System.IO
Imports System.Xml
Imports HTCLib
Namespace TagConversion
''' <summary>
''' Conversion state lives in instance fields (MetaStruct, LastID, the recursion lists,
''' CurrentDepth), so one instance runs one ParseScript at a time; most of this state is reset at
''' the top of each tag pass.
''' </summary>
Public NotInheritable Class TagConversionScriptParser
    ''' <summary>
    ''' One entry per &lt;Struct&gt; command instance. It records where the block array sits in the
    ''' map, the bytes read for all of its blocks, which block the script is currently replaying,
    ''' and any raw data gathered to be written after the blocks.
    ''' </summary>
    Private Structure TagStructure
        Public StructureOffset As Long 'The offset to the structure pointed to by the parent block's property
        Public OffsetInStructure As Long 'The property's offset within The parent's block
        Public OffsetInMap As Long  'The offset that this structure's property resides At in the map
        Public BlockCount As Integer 'Number of blocks the tag has
        Public BlockSize As Integer 'The block Size of the structure
        Public ScriptCommandIndex As Integer 'The index in the script of this structure's <Struct > command
        Public MetaBytes() As Byte 'The metadata for the structure
        Public RawDataBytes() As Byte 'The raw data bytes of the structure
        ''' <summary>
        ''' Raw data the parent had gathered before this child struct started; the writer emits it
        ''' ahead of this slot's MetaBytes so the parent's data keeps its place in the output.
        ''' </summary>
        Public PreviousRawDataBytes() As Byte
        Public CurrentBlockIndex As Integer 'The current block that is being edited
        Public CurrentWriteOffset As Long 'Current offset to write the metadata of the structure
        Public AlreadyInStructure As Boolean 'If the program is already in a structure and comes across another <Struct > command, then it shouldn't send the offset back to the space after it hits </Struct>
        Public ParentStructureID As Integer 'The ID of the parent structure in MetaStruct
        Public HasRawData As Boolean 'Whether Or Not the structure has raw data to be written
        ''' <summary>
        ''' True only when PreviousRawDataBytes was filled from the parent.
        ''' </summary>
        Public HasPreRawData As Boolean
        ''' <summary>
        ''' Set by the "bitmap" rawdata command; a bitmap parent keeps its raw data when children
        ''' open, and its raw data is not moved to an override slot when it closes.
        ''' </summary>
        Public IsBitmap As Boolean
        ''' <summary>
        ''' Number of MetaBytes the writer emits for this slot, e.g. BlockSize 20 with BlockCount 3
        ''' gives 60.
        ''' </summary>
        Function Size() As Integer
            Return (BlockSize * BlockCount) 'The total size of the data for the structure (BlockSize * # of blocks)
        End Function
        ''' <summary>
        ''' Byte offset of the current block inside MetaBytes, used as the base for every edit
        ''' command. CurrentBlockIndex is 1-based once a struct has been entered.
        ''' </summary>
        Public Overloads Function CurrentBlockStartOffset() As Integer
            If CurrentBlockIndex = 0 Then
                CurrentBlockStartOffset = -1
            End If
            ' Block 1 maps to offset 0; block 3 with BlockSize 48 maps to 96.
            CurrentBlockStartOffset = (CurrentBlockIndex - 1) * BlockSize
        End Function
        ''' <summary>
        ''' Marks a slot created only to carry raw data moved from a closed struct; the writer emits
        ''' its raw bytes and no meta.
        ''' </summary>
        Public RawDataOverride As Boolean
    End Structure
    ''' <summary>
    ''' Its form owns the loading window and the cursor, and every exit path resets it to Value 0,
    ''' Maximum 4.
    ''' </summary>
    Private pBar As System.Windows.Forms.ProgressBar
    Private m As Map 'The map that Is being dealt With. This Is used to parse the meta and raw bytes to be converted On extraction

    ''' <summary>
    ''' Reallocated to 2049 entries at the start of each tag pass, and grown by 256 in the struct
    ''' branch when a new ID passes the upper bound.
    ''' </summary>
    Private MetaStruct(512) As TagStructure  'The list of structures being used by the current conversion operation
    ''' <summary>
    ''' Stack of tag indices waiting to be converted. AddTag writes into the top slot and then grows
    ''' the array by one; RemoveLastTag drops the top slot. After a removal, the top element is the
    ''' next tag ParseScript converts.
    ''' </summary>
    Private RecursiveTagsList(0) As Long
    ''' <summary>
    ''' Tags whose pass has finished; AddTag refuses any ID found here, so a finished tag is not
    ''' queued again.
    ''' </summary>
    Private RecursiveTagsListDone(0) As Long
    Private CurrentDepth As Long 'The current depth that the converter has reached
    ''' <summary>
    ''' GetNewStructureID pre-increments, so the first struct of a pass gets slot 0, and the writer
    ''' loops from 0 to LastID.
    ''' </summary>
    Private LastID As Integer = -1 'The last new structure ID used in the metastruct array
    ''' <summary>
    ''' Created only when ParseScript is called with GenerateTagList; it then collects every output
    ''' path a recursive run writes.
    ''' </summary>
    Public UnsavedTagList As ArrayList
    Private Const ALLOW_CE As Boolean = True
    ''' <summary>
    ''' Stores the map to read from and the progress bar; ParseScript calls pBar.FindForm, so the
    ''' bar must sit on a form.
    ''' </summary>
    Public Sub New(ByVal m As Map, ByVal pBara As System.Windows.Forms.ProgressBar)
        Me.m = m
        Me.pBar = pBara
    End Sub
    ''' <summary>
    ''' Hands out sequential MetaStruct indices. Only the struct branch of ParseScript grows
    ''' MetaStruct when a returned ID passes the array's bound.
    ''' </summary>
    Public Function GetNewStructureID() As Integer
        LastID += 1
        Return LastID
    End Function
    ''' <summary>
    ''' Reads nodes until the first element named Tag and returns its MapType attribute. With no Tag
    ''' element the loop stops at EOF and the function returns Nothing.
    ''' </summary>
    Public Function GetMapFormat(ByVal ScriptFilename As String) As String
        Dim s As New Xml.XmlTextReader(ScriptFilename) 'Starts reading the xml document
        Dim Val As String
        Val = Nothing
        Do 'Loops to read each line of the file For the Relevant information
            s.Read() 'Moves To the Next Line
            Select Case s.Name
                Case "Tag"
                    Val = s.GetAttribute("MapType")
                    ' The reader is closed here because the Return skips the close below.
                    s.Close()
                    Return Val
            End Select
        Loop Until s.EOF Or Len(Val) > 0

        ' Reached only when no Tag element was found.
        s.Close() 'Closes the file
        s.ResetState()
    End Function
    ''' <summary>
    ''' Same scan as GetMapFormat, returning the Tag element's Name attribute. ParseScript uses it
    ''' as the output file extension and in warning texts.
    ''' </summary>
    Public Function GetTagName(ByVal ScriptFilename As String) As String
        Dim s As New Xml.XmlTextReader(ScriptFilename) 'Starts reading the xml document
        Dim Val As String
        Val = Nothing
        Do 'Loops to read each line of the file For the Relevant information
            s.Read() 'Moves To the Next Line
            Select Case s.Name
                Case "Tag"
                    Val = s.GetAttribute("Name")
                    s.Close()
                    Return Val
            End Select
        Loop Until s.EOF Or Len(Val) > 0

        s.Close() 'Closes the file
        s.ResetState()
    End Function
    ''' <summary>
    ''' Scans for the first ToolType element and returns its Name attribute, or "" rather than
    ''' Nothing when none exists.
    ''' </summary>
    Public Function GetToolName(ByVal ScriptFilename As String) As String
        Dim s As New Xml.XmlTextReader(ScriptFilename) 'Starts reading the xml document
        Dim Val As String
        Val = Nothing
        Do 'Loops to read each line of the file For the Relevant information
            s.Read() 'Moves To the Next Line
            Select Case s.Name
                Case "ToolType"
                    Val = s.GetAttribute("Name")
                    s.Close()
                    Return Val
            End Select
        Loop Until s.EOF Or Len(Val) > 0

        s.Close() 'Closes the file
        Return ""
    End Function
    ''' <summary>
    ''' Returns the Tag element's RevisionNumber attribute converted with Val and narrowed to Short.
    ''' ParseScript stores this value in the output header.
    ''' </summary>
    Public Function GetRevisionNumber(ByVal ScriptFilename As String) As Short
        Dim s As New Xml.XmlTextReader(ScriptFilename) 'Starts reading the xml document
        Dim revision As String
        revision = Nothing
        Do 'Loops to read each line of the file For the Relevant information
            s.Read() 'Moves To the Next Line
            Select Case s.Name
                Case "Tag"
                    revision = s.GetAttribute("RevisionNumber")
                    s.Close()
                    Return Val(revision)
            End Select
        Loop Until s.EOF
        s.Close() 'Closes the file
        s.ResetState()
    End Function
    ''' <summary>
    ''' Tests bit `index` of mask by shifting right without sign extension and keeping the lowest
    ''' bit. For example, mask 10 (binary 1010) gives True for index 1 and False for index 2. The
    ''' animation commands use it to read per-node flags.
    ''' </summary>
    Public Function node_equals(ByVal index As Integer, ByVal mask As Integer) As Boolean
        Return HTCLib.Shift.UnsignedRightShift(mask, index) And 1
    End Function
    ''' <summary>
    ''' Pushes a referenced tag onto the pending stack unless it is already pending or already
    ''' finished.
    ''' </summary>
    Private Sub AddTag(ByVal ID As Long)
        If Array.IndexOf(RecursiveTagsList, ID) = -1 AndAlso Array.IndexOf(RecursiveTagsListDone, ID) = -1 Then
            ' The top slot is overwritten: it holds either the empty initial slot or the tag being
            ' converted now, which no longer needs a pending entry.
            RecursiveTagsList(UBound(RecursiveTagsList)) = ID
            ReDim Preserve RecursiveTagsList(UBound(RecursiveTagsList) + 1)
        End If
    End Sub
    ''' <summary>
    ''' Resolves both paths and checks that the candidate starts with the base folder plus a
    ''' trailing separator, ignoring case. The added "\" stops a sibling such as "C:\out2\x" from
    ''' matching base "C:\out". Any exception while resolving, such as invalid path characters,
    ''' counts as outside.
    ''' </summary>
    Private Shared Function IsInsideFolder(ByVal baseFolder As String, ByVal candidate As String) As Boolean
        Try
            Dim root As String = Path.GetFullPath(baseFolder & "\")
            Dim full As String = Path.GetFullPath(candidate)
            Return full.StartsWith(root, StringComparison.OrdinalIgnoreCase)
        Catch ex As Exception
            Return False
        End Try
    End Function
    ''' <summary>
    ''' Records ID as finished and drops the top slot of the pending stack, which exposes the next
    ''' pending tag.
    ''' </summary>
    Private Sub RemoveLastTag(ByVal ID As Long)
        RecursiveTagsListDone(UBound(RecursiveTagsListDone)) = ID
        ReDim Preserve RecursiveTagsListDone(UBound(RecursiveTagsListDone) + 1)
        ReDim Preserve RecursiveTagsList(UBound(RecursiveTagsList) - 1)
    End Sub

    ''' <summary>
    ''' Converts tag intID using the script and returns the elapsed seconds rounded to 0.1, or 0
    ''' when the user cancels or an exception occurs in the command loop. With recursive,
    ''' ScriptFilename and SaveAsFilename are folders and referenced tags are converted too. With
    ''' useStream, output goes to a MemoryStream passed back through st, and recursion is turned
    ''' off.
    ''' </summary>
    Public Function ParseScript(ByVal intID As Integer, ByVal ScriptFilename As String, ByVal SaveAsFilename As String, Optional ByVal recursive As Boolean = False, Optional ByVal useStream As Boolean = False, Optional ByRef st As System.IO.Stream = Nothing, Optional ByVal GenerateTagList As Boolean = False) As Single
        ' A fresh list for each call that asks for one.
        If GenerateTagList = True Then UnsavedTagList = New ArrayList
        'ScriptFilename is filepath+filename to the xml script that will be used to convert the meta data
        'SaveAsFilename is filepath+filename of the converted map
        'If recursive is true then the convertor will convert recursively (get all related bitmaps, sounds, etc)
        Dim frmAlternative As Alternative

        ' Set when the script lists AlternativeScript entries; the user then picks which script to
        ' run.
        Dim UseAlternative As Boolean
        ' False on the first pass, so the intID argument is used; True afterwards, so intID comes
        ' from the top of the pending stack.
        Dim reloadAllRefs As Boolean

        ' extractTime holds the start timer. It is lowered by each pass's setup time, measured in
        ' singleStep, and the return value is Timer minus extractTime.
        Dim extractTime As Double
        Dim extractTimeTot As Single
        Dim singleStep As Double

        Dim frmCheckTagList As fixlist

        Dim rawbytes_new() As Byte

        ' Set from bit 0 of the short that AnimationData reads; it decides which path animationfd
        ' takes.
        Dim oldstyleanim As Boolean

        Dim node_start As Int32

        ' Each of these three masks holds two 32-bit words filled by AnimationData. Word 0 carries
        ' the flags of nodes 0 to 31 and word 1 those of nodes 32 to 63, matching the "node >
        ' perm" layer choice in the animation cases.
        Dim anim_frames_curr() As Int32
        Dim node_scale_curr() As Int32
        Dim node_versus_list() As Int32

        Dim node_preapply As Integer
        Dim node_type_count As Integer
        Dim vcount As Int16

        ' Byte count computed in the first animationfd pass; it is subtracted from the sizes
        ' written back afterwards.
        Dim pretotallen As Integer

        ' Subtracted from pointers stored in meta to get file offsets. It starts as the map's
        ' intMagic and is rebuilt for "sbsp" tags.
        Dim tagbase As Long

        ' Open only when a tag list file name was chosen; each newly created output path is
        ' written to it.
        Dim CacheTagList As StreamWriter

        ' Holds the previous CurrentParent while a new struct takes an ID, becoming that struct's
        ' parent.
        Dim tagpos As Integer

        ' File offset of the tag's root struct, the base for depth-1 structs.
        Dim struct_header As Long
        Dim revnumber As Short

        ' Receives the count and pointer pair read for each nested struct.
        Dim tagbase_array() As Integer
        Dim oldrsize As Integer
        ' Set after SkipNode so the next iteration handles the line SkipNode stopped on instead of
        ' advancing past it.
        Dim skip_next_line As Boolean

        ' Values used to locate an "sbsp" tag, whose data is found through a table rather than its
        ' index entry.
        Dim sbsp_offset As Long
        Dim tagbase_array_sbsp() As Integer
        Dim sbsp_index As Integer
        Dim tagbase_stream As Long
        ' Data offset of the first entry handled by the most recent bitmap command;
        ' BitmapPixelOffset subtracts it to make offsets relative.
        Dim first_pixel_offset As Long
        Dim bReader As BinaryReader

        ' Base script folder and output folder saved during a recursive pass and restored at
        ' NextTag.
        Dim oldsavaescriptlocationawesomelybinfix As String
        Dim oldsavestuff As String

        Dim overwriteall As Boolean = False
        Dim importtaglist As String = Nothing
        ' The loading window is owned by the progress bar's form and closed on every exit path.
        Dim grstream As New Loading 'Loading Screen
        grstream.Owner = pBar.FindForm()
        grstream.Show() 'Shows the Progress Bar
        ' The options dialog appears only for user-driven recursive runs. Tag-list generation
        ' skips it, keeping Overwrite off and writing no list file.
        If recursive = True And GenerateTagList = False Then
            Dim et As New ExtractOptions
            et.ShowDialog()
            importtaglist = et.TagListName
            overwriteall = et.Overwrite
            et.Dispose()
        End If


        ' Any existing list file is replaced; this run appends every newly created output path.
        If Len(importtaglist) > 0 Then
            File.Delete(importtaglist)
            CacheTagList = New StreamWriter(New FileStream(importtaglist, FileMode.Create))
        End If
        ' The pending stack restarts with one empty slot.
        ReDim RecursiveTagsList(0)
        frmCheckTagList = New fixlist
        frmAlternative = New Alternative
        Dim ImportTags As Boolean = False 'Add ability later - If "Yes" was chosen to add imported tags to tag list these opts reference that option

        extractTime = DateAndTime.Timer

        ' One pass per tag. The loop exits after one pass when not recursive, or when the pending
        ' stack has no tag left.
        Do
            ' Keeps the UI responsive between tags.
            Application.DoEvents()
            singleStep = DateAndTime.Timer
            grstream.ExtractionText.Text = "Converting Tag, please wait..."
            ReDim MetaStruct(2048) 'Sets the size of the structure list array to be an appropriate size
            LastID = -1 'Resets the ID of the current structure to -1 so that when 0 comes around it starts refreshing the strutcure information

            ' Stream output holds a single tag, so recursion is disabled.
            If useStream = True And recursive = True Then recursive = False

            If recursive = True Then
                ' On the first pass the caller's intID is used as is.
                If reloadAllRefs = True Then
                    intID = RecursiveTagsList(UBound(RecursiveTagsList))
                End If

                ' These two variables are reused as per-tag paths below and restored from these
                ' copies at NextTag.
                oldsavaescriptlocationawesomelybinfix = ScriptFilename
                oldsavestuff = SaveAsFilename

                ' The script is chosen by the tag's class; class "abcd" gives
                ' folder\Scripts\abcd.xml. A class with no script is skipped.
                ScriptFilename = ScriptFilename & "\Scripts\" & m.indexItem(intID).tagClass & ".xml"
                If File.Exists(ScriptFilename) = False Then GoTo NextTag

                ' Output path is the output folder, the tag's path and "." plus the script's Tag
                ' Name; for example out, a\b and x give out\a\b.x.
                SaveAsFilename = oldsavestuff & "\" & m.indexItem(intID).filePath & "." & Me.GetTagName(ScriptFilename)

                ' A tag path that resolves outside the output folder, such as one climbing out
                ' with "..\", is skipped rather than written.
                If IsInsideFolder(oldsavestuff, SaveAsFilename) = False Then GoTo NextTag

                ' An existing file is kept unless Overwrite was chosen; the list file records only
                ' files that did not exist before.
                If File.Exists(SaveAsFilename) = True AndAlso overwriteall = False Then
                    GoTo NextTag
                Else
                    If File.Exists(SaveAsFilename) = False AndAlso Len(importtaglist) > 0 Then
                        CacheTagList.WriteLine(SaveAsFilename)
                    End If

                End If
                ' Every path that will be written is added, including overwritten ones.
                If GenerateTagList = True Then UnsavedTagList.Add(SaveAsFilename)

                ' Keeps everything up to and including the last "\", e.g. "out\a\b" gives
                ' "out\a\", so the folder exists before the file is created.
                Dim filepath As String = Left(oldsavestuff & "\" & m.indexItem(intID).filePath, InStrRev(oldsavestuff & "\" & m.indexItem(intID).filePath, "\"))

                If Directory.Exists(filepath) = False Then
                    Directory.CreateDirectory(filepath)
                End If
            End If


            ' First read of the script, only to collect its AlternativeScript entries.
            Dim xml As New FileStream(ScriptFilename, FileMode.Open)
            Dim s As New XmlCommandParser(xml) 'Creates new streamreader that reads the xml script

            UseAlternative = False
            frmAlternative.Clear()
            ' A default entry is always offered for the tag's class.
            frmAlternative.AddAlternative(m.indexItem(intID).tagClass, "Default", "Full Conversion")
            Do
                s.NextLine()
                Select Case s.ExName()
                    Case "AlternativeScript"
                        ' The first three attributes are passed through in order.
                        frmAlternative.AddAlternative(s.GetAttribute(0), s.GetAttribute(1), s.GetAttribute(2))
                        UseAlternative = True
                End Select
            Loop Until s.EndOfList()

            frmAlternative.SetTagType(m.indexItem(intID).tagClass)

            ' The choice dialog appears only when the script listed at least one alternative.
            If UseAlternative = True Then
                frmAlternative.ShowDialog()
                ' Replaces the last 8 characters of the path, a four-character name plus ".xml",
                ' with the chosen TypeResult, e.g. "...\Scripts\abcd.xml" becomes "...\Scripts\" &
                ' TypeResult & ".xml".
                ScriptFilename = Left(ScriptFilename, Len(ScriptFilename) - 8) & frmAlternative.TypeResult & ".xml"
            End If

            s.Close() 'Closes the file from reading


            Dim SaveFile As Stream

            ' Stream mode writes to memory for the caller; otherwise the output file is created or
            ' truncated.
            If useStream = True Then
                SaveFile = New MemoryStream
            Else
                SaveFile = New FileStream(SaveAsFilename, FileMode.Create)

            End If



            Dim br As New BinaryWriter(SaveFile)

            ' The header is 64 bytes, zero apart from the revision at 56 to 57, the class at 36 to
            ' 39 and "blam" at 60 to 63. The revision's two bytes are reversed from the order
            ' WriteShort used.
            revnumber = Me.GetRevisionNumber(ScriptFilename)
            Dim bytes(63) As Byte

            HMTUtility.WriteShort(bytes, revnumber, 56)
            Array.Reverse(bytes, 56, 2)

            For i As Integer = 0 To 3
                ' Each of the first four class characters is stored as one byte, so the class name
                ' needs at least four characters.
                bytes(36 + i) = AscW(m.indexItem(intID).tagClass.Chars(i))
                bytes(60 + i) = AscW("blam".Chars(i))
            Next i

            br.Write(bytes)

            ' Root struct offset from the index entry, read as unsigned. Meta pointers minus
            ' tagbase give file offsets; for example, pointer 0x40440000 with tagbase 0x40000000
            ' gives 0x440000.
            struct_header = HMTUtility.Unsigned(CInt(m.indexItem(intID).magic_metadata_offset))
            tagbase = m.intMagic
            ' Used only by the gbxmodel raw-data command.
            Dim vertex_offset As Long = m.indexHeader.vertex_offset
            Dim indeces_offset As Long = m.indexHeader.indeces_offset

            Dim clean_file As Boolean = False

            ReDim node_scale_curr(1)
            ReDim anim_frames_curr(1)
            ReDim node_versus_list(1)

            ' clean_file True means sound raw data is read from this map file, and False means it
            ' is read from sounds.map beside it. Bitmap data applies its own test that also uses
            ' m.ce and m.pc.
            If (m.indexItem(intID).fileData.rawdatainmap = 1) Then
                clean_file = False
            Else
                clean_file = True
            End If

            If m.pc = True Then
                If m.ce = False Then
                    clean_file = False
                End If
            End If

            ' The tag's position among the map's "sbsp" tags selects a 32-byte entry in a table
            ' found through index item 1. That entry's first int gives sbsp_offset, where three
            ' more ints are read.
            If m.indexItem(intID).tagClass = "sbsp" Then
                sbsp_index = Array.IndexOf(m.GetTagFilenames("sbsp"), m.indexItem(intID).filePath)
                ReDim tagbase_array_sbsp(2)

                m.GetInts(m.indexItem(1).magic_metadata_offset + 1444, 2, tagbase_array_sbsp)
                m.GetInts(HMTUtility.Unsigned(tagbase_array_sbsp(1)) - tagbase + 32 * sbsp_index, 1, tagbase_array_sbsp)

                sbsp_offset = tagbase_array_sbsp(0)
                m.GetInts(sbsp_offset, 3, tagbase_array_sbsp)

                ' tagbase is chosen so the first int at sbsp_offset, minus tagbase, lands on
                ' sbsp_offset + 24, which becomes struct_header.
                tagbase = HMTUtility.Unsigned(tagbase_array_sbsp(0)) - sbsp_offset - 24
                struct_header = sbsp_offset + 24

                ' When the third int is nonzero it becomes the base instead, and struct_header
                ' moves by the difference between the two values. The first int minus the new
                ' tagbase then still equals struct_header.
                If HTCLib.HMTUtility.Unsigned(tagbase_array_sbsp(2)) > 0 Then
                    tagbase = HMTUtility.Unsigned(tagbase_array_sbsp(2)) - sbsp_offset - 24
                    struct_header = struct_header + (HMTUtility.Unsigned(tagbase_array_sbsp(0)) - HMTUtility.Unsigned(tagbase_array_sbsp(2)))
                End If

            End If

            ' A root offset outside the map prompts the user. No closes the window and the output
            ' and returns 0; Yes converts from that offset anyway.
            If (struct_header > m.fs.Length) OrElse (struct_header < 0) Then
                Dim cn As New Warning("The tag '" & m.indexItem(intID).filePath & "." & Me.GetTagName(ScriptFilename) & "' has an invalid offset. This is often the case with bitmap and sound tags that are not located within this map file. You should only see this if you are extracting from a HCE map. Continue?")
                If (cn.ShowDialog() = DialogResult.No) Then
                    grstream.Close()
                    SaveFile.Close()
                    pBar.Value = 0
                    pBar.Maximum = 4
                    Return 0
                End If
            End If

            ' Second read of the script, which may be an alternative chosen above, this time to
            ' run its commands.
            xml = New FileStream(ScriptFilename, FileMode.Open)
            s = New XmlCommandParser(xml) 'Creates new streamreader that reads the xml script

            ' CurrentParent -1 means no struct is open.
            CurrentDepth = 0 'Resets the current depth
            Dim CurrentParent As Integer = -1
            Dim CurrentOffset As Long 'Used in recursive conversion to place the beginning of the next 'meta block'

            ' The first <Struct> adds its own offset attribute to this base.
            CurrentOffset = struct_header

            pBar.FindForm.Cursor = Cursors.AppStarting

            singleStep = DateAndTime.Timer - singleStep
            extractTime -= singleStep

            ' Any exception in the command loop is reported with a rebuilt listing of the script,
            ' and the method then returns 0.
            Try
                Do 'Beginning of the conversion.  Loops until the end of the script
                    If skip_next_line = True Then
                        skip_next_line = False
                    Else : s.NextLine() 'Loop to Next <command >
                    End If

                    ' Command names are matched in lowercase, so the script's capitalisation does
                    ' not matter.
                    Select Case LCase(s.ExName())
                        ' A start element either opens a new slot or, when the loop has jumped
                        ' back to replay the next block, reuses the open slot. The close logic
                        ' below runs for end elements and for empty <Struct/> elements.
                        Case "struct" 'If command Is a <Struct > command
                            If s.ExIsStartElement Then
                                ' AlreadyInStructure is True on the current slot only after the
                                ' rewind at the close logic, which means this line is the same
                                ' struct's next block rather than a new child.
                                If CurrentParent = -1 OrElse MetaStruct(CurrentParent).AlreadyInStructure = False Then 'No need to re-init the structure again if it is already grabbed (duplicate <struct > commands)

                                    CurrentDepth += 1 'Increase the depth of the xml parser
                                    tagpos = CurrentParent
                                    CurrentParent = GetNewStructureID() 'Creates/gets a new Metastruct ID for the new structure
                                    If CurrentParent > MetaStruct.GetUpperBound(0) Then
                                        ReDim Preserve MetaStruct(MetaStruct.GetUpperBound(0) + 256)
                                    End If
                                    Dim ChunkNumber As Integer = CurrentParent
                                    MetaStruct(ChunkNumber).ParentStructureID = tagpos  'Sets the new structure's parent structure to Be the previous current structure
                                    MetaStruct(ChunkNumber).AlreadyInStructure = True 'Prevents double-dipping on data
                                    ' Attribute 0 is the offset of the count/pointer field within
                                    ' the parent's current block; attribute 2 is the block size.
                                    MetaStruct(ChunkNumber).OffsetInStructure = CInt(Val(s.GetAttribute(0))) 'Initializes the structure with the provided data
                                    MetaStruct(ChunkNumber).BlockSize = Val(s.GetAttribute(2))
                                    ' CurrentOffset is the map address of the parent's current
                                    ' block, or struct_header at depth 1.
                                    MetaStruct(ChunkNumber).OffsetInMap = CurrentOffset + MetaStruct(ChunkNumber).OffsetInStructure 'Base Off the last structure's offset

                                    ' Raw buffers start with one placeholder byte. Appenders write
                                    ' after it and the writer starts at index 1, so the
                                    ' placeholder is never written.
                                    MetaStruct(ChunkNumber).RawDataBytes = New Byte(0) {}
                                    MetaStruct(ChunkNumber).HasRawData = False


                                    ' The line to rewind to when the next block of this struct is
                                    ' replayed.
                                    MetaStruct(ChunkNumber).ScriptCommandIndex = s.CurrentLine

                                    ' A depth-1 struct is a single block at struct_header plus its
                                    ' offset, with no count or pointer to follow.
                                    If CurrentDepth = 1 Then 'If the new structure is at a depth of 1 - only use the received values, do not check for multiple blocks using pointer
                                        MetaStruct(ChunkNumber).StructureOffset = MetaStruct(ChunkNumber).OffsetInMap
                                        MetaStruct(ChunkNumber).BlockCount = 1
                                    Else
                                        ' Raw data the parent gathered so far moves to this child
                                        ' as PreviousRawDataBytes, to be written before the
                                        ' child's meta, and the parent starts an empty buffer.
                                        ' Bitmap parents keep theirs.
                                        If MetaStruct(MetaStruct(ChunkNumber).ParentStructureID).IsBitmap = False Then
                                            If MetaStruct(MetaStruct(ChunkNumber).ParentStructureID).HasRawData = True Then
                                                ReDim MetaStruct(ChunkNumber).PreviousRawDataBytes(UBound(MetaStruct(MetaStruct(CurrentParent).ParentStructureID).RawDataBytes))
                                                MetaStruct(ChunkNumber).PreviousRawDataBytes = MetaStruct(MetaStruct(CurrentParent).ParentStructureID).RawDataBytes
                                                MetaStruct(ChunkNumber).HasPreRawData = True
                                            End If
                                            MetaStruct(MetaStruct(ChunkNumber).ParentStructureID).RawDataBytes = New Byte(0) {}
                                            MetaStruct(MetaStruct(ChunkNumber).ParentStructureID).HasRawData = False
                                        End If
                                        ' Reads two ints at the field: the block count, then a
                                        ' pointer that becomes a file offset after subtracting
                                        ' tagbase. For example, count 3 and pointer tagbase +
                                        ' 0x1000 give three blocks at 0x1000.
                                        m.GetInts(MetaStruct(ChunkNumber).OffsetInMap, 2, tagbase_array) 'Does the first read to get the block count and structute offset
                                        MetaStruct(ChunkNumber).BlockCount = tagbase_array(0)
                                        MetaStruct(ChunkNumber).StructureOffset = HTCLib.HMTUtility.Unsigned(tagbase_array(1)) - tagbase

                                        If MetaStruct(ChunkNumber).BlockCount > 0 Then
                                            ' Count above 0 with a pointer at or below 0: Yes
                                            ' writes 0 over the count in the parent's current
                                            ' block and skips the struct as empty, while No aborts
                                            ' and returns 0.
                                            If MetaStruct(ChunkNumber).StructureOffset <= 0 Then
                                                Dim cn As New Warning("A structure was found to have a block count greater than 0, but with no valid pointer in the map. This could give undesired results. Would you like to continue?")
                                                If cn.ShowDialog = DialogResult.Yes Then
                                                    HTCLib.HMTUtility.WriteInt(MetaStruct(MetaStruct(ChunkNumber).ParentStructureID).MetaBytes, 0, MetaStruct(ChunkNumber).OffsetInStructure + MetaStruct(MetaStruct(ChunkNumber).ParentStructureID).BlockSize * (MetaStruct(MetaStruct(ChunkNumber).ParentStructureID).CurrentBlockIndex - 1))

                                                    ' The skipped slot keeps its ID with Size 0, so the
                                                    ' writer emits only any PreviousRawDataBytes it took
                                                    ' from the parent above.
                                                    s.SkipNode()
                                                    skip_next_line = True
                                                    MetaStruct(ChunkNumber).BlockCount = 0
                                                    Continue Do
                                                End If
                                                s.Close() 'Closes the file
                                                SaveFile.Close()
                                                grstream.Close()
                                                pBar.Value = 0
                                                pBar.Maximum = 4
                                                Return 0 'End the edit because the user wanted to.
                                            Else
                                                CurrentOffset = MetaStruct(ChunkNumber).StructureOffset  'Used often instead of using struct_header
                                            End If
                                        Else
                                            ' A zero count means the whole struct body is skipped.
                                            s.SkipNode() 'skip the entire struct because it appears to be a null structure (blockcount = 0)
                                            skip_next_line = True
                                            Continue Do
                                        End If
                                    End If
                                    'Use the newly determined block count and structure offset when converting
                                    'Now that all related blocks will be converted, change the amount of data in MetaBytes to reflect all of the blocks  + Get the meta bytes to parse
                                    ReDim MetaStruct(ChunkNumber).MetaBytes((MetaStruct(ChunkNumber).BlockSize * MetaStruct(ChunkNumber).BlockCount) - 1)
                                    m.GetBytes(MetaStruct(ChunkNumber).StructureOffset, MetaStruct(ChunkNumber).BlockSize * MetaStruct(ChunkNumber).BlockCount, MetaStruct(ChunkNumber).MetaBytes)

                                End If

                                ' Runs for both new and replayed structs. It advances to the next
                                ' block and points CurrentOffset at that block's map address,
                                ' which nested structs add their offsets to. For example,
                                ' StructureOffset 0x1000, BlockSize 20 and block 2 give 0x1014.
                                Dim i As Integer = CurrentParent
                                MetaStruct(i).AlreadyInStructure = False 'Sets the structure as not being grabbed
                                MetaStruct(i).CurrentBlockIndex += 1
                                CurrentOffset = MetaStruct(i).StructureOffset + MetaStruct(i).BlockSize * (MetaStruct(i).CurrentBlockIndex - 1) 'Set the base offset for the next structure
                                MetaStruct(i).CurrentWriteOffset += MetaStruct(i).BlockSize

                                ' A non-empty element continues into its body; an empty <Struct/>
                                ' drops straight into the close logic.
                                If s.ExIsEmptyElement = False Then Continue Do
                            End If
                            Dim lastStruct As Integer = CurrentParent
                            ' While blocks remain, the parser is set one line before the struct,
                            ' so NextLine returns to it and the body replays. With BlockCount 3
                            ' the body runs for CurrentBlockIndex 1, 2 and 3.
                            If MetaStruct(lastStruct).CurrentBlockIndex < MetaStruct(lastStruct).BlockCount Then
                                s.CurrentLine = MetaStruct(lastStruct).ScriptCommandIndex - 1

                                MetaStruct(lastStruct).AlreadyInStructure = True
                            Else
                                ' After the last block, the struct's gathered raw data moves to a
                                ' new override slot. Its ID is higher than those of the struct's
                                ' children, so the data is written after them.
                                If MetaStruct(lastStruct).IsBitmap = False Then
                                    If MetaStruct(lastStruct).HasRawData = True Then
                                        Dim temppar As Integer = Me.GetNewStructureID()
                                        MetaStruct(temppar).ParentStructureID = CurrentParent
                                        MetaStruct(temppar).RawDataOverride = True

                                        If MetaStruct(lastStruct).HasRawData = True Then
                                            ReDim MetaStruct(temppar).RawDataBytes(UBound(MetaStruct(lastStruct).RawDataBytes))
                                            MetaStruct(temppar).RawDataBytes = MetaStruct(lastStruct).RawDataBytes
                                            MetaStruct(lastStruct).RawDataBytes = New Byte(0) {}
                                            MetaStruct(lastStruct).HasRawData = False
                                            MetaStruct(temppar).HasRawData = True
                                        End If
                                    End If
                                End If

                                ' The slot stays in MetaStruct for the writer; only the cursor
                                ' moves back to the parent.
                                CurrentParent = MetaStruct(lastStruct).ParentStructureID 'Sets the current parent to the parent of the last structure (more than likely returning a previously grabbed structure)

                                ' Restores CurrentOffset to the parent's current block so sibling
                                ' structs compute their map addresses from it.
                                If CurrentParent <> -1 Then
                                    CurrentOffset = MetaStruct(CurrentParent).StructureOffset + MetaStruct(CurrentParent).BlockSize * (MetaStruct(CurrentParent).CurrentBlockIndex - 1) 'Set the offset of the current meta block to the last block that was being edited
                                    CurrentDepth += 1
                                End If
                            End If
                        ' Edit commands address bytes relative to CurrentBlockStartOffset, so the
                        ' same field offsets apply to each block in turn. The end is exclusive:
                        ' attributes 0 and 8 reverse the words at 0 and 4.
                        Case "intswaprange" 'Sets the end index and loops to do an intswap on all values in the set
                            Dim toffset As Integer = Val(s.GetAttribute(0))
                            Dim toffset2 As Integer = Val(s.GetAttribute(1)) - 4
                            Dim i As Integer
                            For i = toffset To toffset2 Step 4
                                Array.Reverse(MetaStruct(CurrentParent).MetaBytes, MetaStruct(CurrentParent).CurrentBlockStartOffset + i, 4)
                            Next
                        ' The end is exclusive here too: attributes 0 and 6 reverse the shorts at
                        ' 0, 2 and 4.
                        Case "shortswaprange" 'Sets the end index and loops to do an shortswap on all values in the set
                            Dim toffset As Integer = Val(s.GetAttribute(0))
                            Dim toffset2 As Integer = Val(s.GetAttribute(1)) - 2
                            Dim i As Integer
                            For i = toffset To toffset2 Step 2
                                Array.Reverse(MetaStruct(CurrentParent).MetaBytes, MetaStruct(CurrentParent).CurrentBlockStartOffset + i, 2)
                            Next
                        Case "intswap"  'Does an intswap at the given Index
                            Array.Reverse(MetaStruct(CurrentParent).MetaBytes, MetaStruct(CurrentParent).CurrentBlockStartOffset + Val(s.GetAttribute(0)), 4)
                        Case "shortswap" 'Does an shortswap at the given Index
                            Array.Reverse(MetaStruct(CurrentParent).MetaBytes, MetaStruct(CurrentParent).CurrentBlockStartOffset + Val(s.GetAttribute(0)), 2)
                        Case "intclear" 'Removes an Int (4 bytes, or 8 digits),  by filling that block wiht null
                            Array.Clear(MetaStruct(CurrentParent).MetaBytes, MetaStruct(CurrentParent).CurrentBlockStartOffset + Val(s.GetAttribute(0)), 4)
                        Case "shortclear" 'Removes a Short (2 bytes, or 4 digits) by filling that block wiht null
                            Array.Clear(MetaStruct(CurrentParent).MetaBytes, MetaStruct(CurrentParent).CurrentBlockStartOffset + Val(s.GetAttribute(0)), 2)
                        Case "clearrange" 'Clears everything from the start of the given range up to its end
                            ' Length is end minus start; attributes 8 and 20 clear 12 bytes
                            ' starting at 8.
                            Array.Clear(MetaStruct(CurrentParent).MetaBytes, MetaStruct(CurrentParent).CurrentBlockStartOffset + Val(s.GetAttribute(0)), Val(s.GetAttribute(1)) - Val(s.GetAttribute(0)))
                        Case "replaceshort" 'Replaces a Short value at the given Index with a given value
                            ' Attribute 2 is written only when the current value equals attribute
                            ' 1; any other value stays untouched.
                            If (HTCLib.HMTUtility.ByteToUInt16(MetaStruct(CurrentParent).MetaBytes, MetaStruct(CurrentParent).CurrentBlockStartOffset + Val(s.GetAttribute(0))) = CLng(Val(s.GetAttribute(1)))) Then
                                HTCLib.HMTUtility.WriteShort(MetaStruct(CurrentParent).MetaBytes, Val(s.GetAttribute(2)), MetaStruct(CurrentParent).CurrentBlockStartOffset + Val(s.GetAttribute(0)))
                            End If
                        Case "replaceint" 'Replaces an Int at the given Index with a given value
                            ' Same conditional replace for 4-byte values.
                            If (HTCLib.HMTUtility.ByteToUInt32(MetaStruct(CurrentParent).MetaBytes, MetaStruct(CurrentParent).CurrentBlockStartOffset + Val(s.GetAttribute(0))) = Val(s.GetAttribute(1))) Then
                                HTCLib.HMTUtility.WriteInt(MetaStruct(CurrentParent).MetaBytes, CInt(Val(s.GetAttribute(2))), MetaStruct(CurrentParent).CurrentBlockStartOffset + Val(s.GetAttribute(0)))
                            End If
                        ' Attribute 0 locates a reference field whose int at +12 is read as an ID.
                        ' When the map knows that ID, +8 gets the length of the referenced tag's
                        ' path and +12 is filled with 0xFF bytes. The path plus a zero byte is
                        ' then appended to raw data, so "a\b" stores 3 and appends 4 bytes.
                        Case "tagref"
                            Dim idoffset As Long = MetaStruct(CurrentParent).CurrentBlockStartOffset + Val(s.GetAttribute(0))
                            Dim bytesName(3) As Byte
                            Dim newID As Integer = HTCLib.HMTUtility.ByteToLong(MetaStruct(CurrentParent).MetaBytes, idoffset + 12)
                            If m.IsID(newID) Then
                                bytesName = HTCLib.HMTUtility.RawSerialize(Convert.ToUInt32(Len(m.indexItem(m.LocateByID(newID)).filePath)))
                                Array.Copy(bytesName, 0, MetaStruct(CurrentParent).MetaBytes, idoffset + 8, 4)
                                For id2 As Integer = 12 To 15
                                    MetaStruct(CurrentParent).MetaBytes(idoffset + id2) = 255
                                Next
                                MetaStruct(CurrentParent).HasRawData = True
                                oldrsize = UBound(MetaStruct(CurrentParent).RawDataBytes) + 1
                                ' Grows by the path length plus one for the terminator.
                                ReDim Preserve MetaStruct(CurrentParent).RawDataBytes(UBound(MetaStruct(CurrentParent).RawDataBytes) + Len(m.indexItem(m.LocateByID(newID)).filePath & Chr(0)))
                                For id2 As Integer = 0 To Len(m.indexItem(m.LocateByID(newID)).filePath & Chr(0)) - 1
                                    ' Each character's code is stored as one byte.
                                    MetaStruct(CurrentParent).RawDataBytes(oldrsize + id2) = AscW(Mid(m.indexItem(m.LocateByID(newID)).filePath & Chr(0), id2 + 1, 1))
                                Next
                                ' Recursive runs queue the referenced tag for its own pass.
                                If recursive = True Then AddTag(m.LocateByID(newID))
                            End If
                        ' Only type "Float" is handled. The value is read from the map at the
                        ' block's map address plus the field, not from MetaBytes, so earlier edits
                        ' to that field are not seen. The factor goes through Val into an Integer,
                        ' so a fraction such as 2.5 becomes a whole number.
                        Case "math" 'Makes a new math function; value operation value
                            Dim tempf(0) As Single
                            If LCase(s.GetAttribute(0)) = "multiply" Then
                                Dim rawoffset As Integer = MetaStruct(CurrentParent).CurrentBlockStartOffset + Val(s.GetAttribute(1))
                                Dim rawopt As Integer = Val(s.GetAttribute(2))
                                If s.GetAttribute(3) = "Float" Then
                                    m.GetSingles(rawoffset + MetaStruct(CurrentParent).StructureOffset, 1, tempf)
                                    HTCLib.HMTUtility.WriteSingle(MetaStruct(CurrentParent).MetaBytes, tempf(0) * rawopt, rawoffset)
                                End If
                            ElseIf LCase(s.GetAttribute(0)) = "divide" Then
                                Dim rawoffset As Integer = MetaStruct(CurrentParent).CurrentBlockStartOffset + Val(s.GetAttribute(1))
                                Dim rawopt As Integer = Val(s.GetAttribute(2))
                                If s.GetAttribute(3) = "Float" Then
                                    m.GetSingles(rawoffset + MetaStruct(CurrentParent).StructureOffset, 1, tempf)
                                    HTCLib.HMTUtility.WriteSingle(MetaStruct(CurrentParent).MetaBytes, tempf(0) / rawopt, rawoffset)
                                End If
                            End If
                        ' Swaps two 2-byte fields byte by byte; switchint below does the same for
                        ' 4 bytes.
                        Case "switchshort" 'Swaps two given shorts
                            Dim rawoffset As Integer = MetaStruct(CurrentParent).CurrentBlockStartOffset + Val(s.GetAttribute(0))
                            Dim rawoffset2 As Integer = MetaStruct(CurrentParent).CurrentBlockStartOffset + Val(s.GetAttribute(1))
                            For i As Integer = 0 To 1
                                HTCLib.HMTUtility.ArraySwap(MetaStruct(CurrentParent).MetaBytes, rawoffset + i, rawoffset2 + i)
                            Next

                        Case "switchint" 'Swaps two given ints
                            Dim rawoffset As Integer = MetaStruct(CurrentParent).CurrentBlockStartOffset + Val(s.GetAttribute(0))
                            Dim rawoffset2 As Integer = MetaStruct(CurrentParent).CurrentBlockStartOffset + Val(s.GetAttribute(1))
                            For i As Integer = 0 To 3
                                HTCLib.HMTUtility.ArraySwap(MetaStruct(CurrentParent).MetaBytes, rawoffset + i, rawoffset2 + i)
                            Next
                        ' Attribute 0 names the raw kind and attribute 1 the field offset. The int
                        ' at the field becomes tmpptr, and outside bitmaps the pointer at field +
                        ' 12, minus tagbase, becomes the data offset tagbase_stream.
                        Case "rawdata"
                            Dim rawoffset As Integer = MetaStruct(CurrentParent).CurrentBlockStartOffset + Val(s.GetAttribute(1)) 'Gets the raw data size
                            Dim tmpptr As Integer = HTCLib.HMTUtility.ByteToLong(MetaStruct(CurrentParent).MetaBytes, rawoffset)
                            If LCase(s.GetAttribute(0)) <> "bitmap" Then
                                tagbase_stream = HTCLib.HMTUtility.Unsigned(CInt(HTCLib.HMTUtility.ByteToLong(MetaStruct(CurrentParent).MetaBytes, rawoffset + 12))) - tagbase
                            End If

                            ' Kinds run only when the field's int is nonzero, except gbxmodel and
                            ' bspverticescompressed, which take their sizes from other fields.
                            If (tmpptr <> 0) OrElse (LCase(s.GetAttribute(0)) = "gbxmodel") OrElse (LCase(s.GetAttribute(0)) = "bspverticescompressed") Then
                                Dim buffer(3) As Byte
                                Dim rawswitch As String = LCase(s.GetAttribute(0))
                                Select Case rawswitch
                                    ' Uses ints at block offsets 64 (a length), 72 (where that
                                    ' data starts), 84 (a second length) and 96 (a pointer to the
                                    ' second data).
                                    Case "sound"
                                        MetaStruct(CurrentParent).HasRawData = True

                                        ' rawoffset is reset to the block start, so attribute 1 is
                                        ' not used for sound.
                                        rawoffset = MetaStruct(CurrentParent).CurrentBlockStartOffset()
                                        Dim tmpset2 As Integer = HTCLib.HMTUtility.ByteToLong(MetaStruct(CurrentParent).MetaBytes, rawoffset + 64)
                                        Dim tmpptr4 As Integer = HTCLib.HMTUtility.Unsigned(CInt(HTCLib.HMTUtility.ByteToLong(MetaStruct(CurrentParent).MetaBytes, rawoffset + 72)))
                                        Dim tmpptr2 As Integer = HTCLib.HMTUtility.ByteToLong(MetaStruct(CurrentParent).MetaBytes, rawoffset + 84)
                                        Dim tmpptr3 As Integer = HTCLib.HMTUtility.ByteToLong(MetaStruct(CurrentParent).MetaBytes, rawoffset + 96) - tagbase

                                        oldrsize = UBound(MetaStruct(CurrentParent).RawDataBytes) + 1
                                        ReDim Preserve MetaStruct(CurrentParent).RawDataBytes(UBound(MetaStruct(CurrentParent).RawDataBytes) + tmpset2)
                                        Dim tempdbytes() As Byte
                                        ' The first chunk comes from this map when clean_file is
                                        ' set, otherwise from sounds.map in the map's folder.
                                        If clean_file = True Then 'Is it in mainmap or sounds.map?
                                            If tmpset2 > 0 Then
                                                ReDim tempdbytes(tmpset2 - 1)
                                                m.GetBytes(tmpptr4, tmpset2, tempdbytes)
                                                For i As Integer = 0 To tmpset2 - 1

                                                    MetaStruct(CurrentParent).RawDataBytes(oldrsize + i) = tempdbytes(i)

                                                Next
                                            End If

                                        Else
                                            If tmpset2 > 0 Then 'This method seems to work, for those who are worried about missing sound files
                                                ' The folder is everything up to the last "\" of the
                                                ' map's file name.
                                                Dim bfile As New FileStream(Left(m.strFilename, InStrRev(m.strFilename, "\")) & "sounds.map", FileMode.Open)
                                                bReader = New BinaryReader(bfile)
                                                bfile.Seek(tmpptr4, SeekOrigin.Begin)
                                                For i As Integer = 0 To tmpset2 - 1
                                                    MetaStruct(CurrentParent).RawDataBytes(oldrsize + i) = bReader.ReadByte
                                                Next
                                                bReader.Close()
                                            End If

                                        End If



                                        oldrsize = UBound(MetaStruct(CurrentParent).RawDataBytes) + 1

                                        ' The second chunk always comes from this map.
                                        If tmpptr2 > 0 Then
                                            ReDim Preserve MetaStruct(CurrentParent).RawDataBytes(UBound(MetaStruct(CurrentParent).RawDataBytes) + tmpptr2)
                                            Dim rawlist(tmpptr2) As Byte
                                            m.GetBytes(tmpptr3, tmpptr2, rawlist)
                                            For i As Integer = 0 To tmpptr2 - 1
                                                MetaStruct(CurrentParent).RawDataBytes(oldrsize + i) = rawlist(i)
                                            Next
                                        End If
                                    ' tmpptr is the entry count. Entries of 48 bytes are read
                                    ' through the pointer at field + 4, with int 6 giving the data
                                    ' offset and int 7 the size. First, zero bytes are appended as
                                    ' counted by the int at block + 28; then each entry's data is
                                    ' appended.
                                    Case "bitmap"
                                        ' Resets to the placeholder, discarding raw data gathered
                                        ' earlier for this struct.
                                        ReDim MetaStruct(CurrentParent).RawDataBytes(0)
                                        If tmpptr > 0 Then

                                            MetaStruct(CurrentParent).IsBitmap = True

                                            MetaStruct(CurrentParent).HasRawData = True

                                            Dim tmpptr2 As Integer = HTCLib.HMTUtility.Unsigned(CInt(HTCLib.HMTUtility.ByteToLong(MetaStruct(CurrentParent).MetaBytes, HTCLib.HMTUtility.Unsigned(rawoffset) + 4))) - tagbase
                                            Dim tmpset2 As Integer = HTCLib.HMTUtility.ByteToLong(MetaStruct(CurrentParent).MetaBytes, MetaStruct(CurrentParent).CurrentBlockStartOffset + 28)
                                            Dim tmpstore(11) As Integer

                                            oldrsize = UBound(MetaStruct(CurrentParent).RawDataBytes) + 1
                                            ReDim Preserve MetaStruct(CurrentParent).RawDataBytes(UBound(MetaStruct(CurrentParent).RawDataBytes) + tmpset2)
                                            For i As Integer = 0 To tmpset2 - 1

                                                MetaStruct(CurrentParent).RawDataBytes(oldrsize + i) = 0

                                            Next
                                            Dim bmp_raw_offset As Integer = 0
                                            For i As Integer = 0 To tmpptr - 1
                                                m.GetInts(tmpptr2 + (i * 48), 12, tmpstore)
                                                Dim offs As Long = HTCLib.HMTUtility.Unsigned(tmpstore(6))
                                                If i = 0 Then
                                                    first_pixel_offset = offs
                                                End If
                                                Dim size As Integer = HTCLib.HMTUtility.Unsigned(tmpstore(7))
                                                oldrsize = UBound(MetaStruct(CurrentParent).RawDataBytes) + 1
                                                ReDim Preserve MetaStruct(CurrentParent).RawDataBytes(UBound(MetaStruct(CurrentParent).RawDataBytes) + size)
                                                bmp_raw_offset += size
                                                ' Data is read from this map for a clean file when
                                                ' m.ce is set, or when neither m.pc nor m.ce is set;
                                                ' otherwise it is read from bitmaps.map beside the
                                                ' map.
                                                If (clean_file = True And m.ce) OrElse (Not m.pc And Not m.ce) Then
                                                    Dim tempdbytes(size - 1) As Byte
                                                    m.GetBytes(offs, size, tempdbytes)
                                                    For c As Integer = 0 To size - 1
                                                        MetaStruct(CurrentParent).RawDataBytes(oldrsize + c) = tempdbytes(c)
                                                    Next
                                                Else
                                                    Dim bfile As New FileStream(Left(m.strFilename, InStrRev(m.strFilename, "\")) & "bitmaps.map", FileMode.Open)

                                                    bReader = New BinaryReader(bfile)
                                                    bfile.Seek(offs, SeekOrigin.Begin)
                                                    For c As Integer = 0 To size - 1
                                                        MetaStruct(CurrentParent).RawDataBytes(oldrsize + c) = bReader.ReadByte
                                                    Next
                                                    bReader.Close()
                                                End If
                                            Next
                                            ' Total data size of all entries goes to block + 48,
                                            ' so sizes of 100 and 60 give 160.
                                            HTCLib.HMTUtility.WriteInt(MetaStruct(CurrentParent).MetaBytes, bmp_raw_offset, MetaStruct(CurrentParent).CurrentBlockStartOffset + 48)
                                        End If
                                    ' The count at +88 times 68 gives the vertex bytes. Vertices
                                    ' come from the pointer at +100 plus vertex_offset. Index data
                                    ' comes from the pointer at +80 plus both offsets.
                                    Case "gbxmodel"
                                        Dim bmw As Integer = HTCLib.HMTUtility.ByteToLong(MetaStruct(CurrentParent).MetaBytes, rawoffset + 88) * 68
                                        Dim bmw_offset As Integer = HTCLib.HMTUtility.Unsigned(CInt(HTCLib.HMTUtility.ByteToLong(MetaStruct(CurrentParent).MetaBytes, rawoffset + 100))) + vertex_offset

                                        ' From the count at +72: 10 gives Floor(10 / 3) + 1 = 4,
                                        ' written to +56, and decomp_size is 4 × 6 = 24 bytes.
                                        Dim decomp_vert As Integer = Math.Floor(HTCLib.HMTUtility.ByteToLong(MetaStruct(CurrentParent).MetaBytes, 72 + rawoffset) / 3) + 1
                                        Dim decomp_size As Integer = (Math.Floor(HTCLib.HMTUtility.ByteToLong(MetaStruct(CurrentParent).MetaBytes, 72 + rawoffset) / 3) + 1) * 6

                                        Dim bmw_ind As Integer = HTCLib.HMTUtility.Unsigned(CInt(HTCLib.HMTUtility.ByteToLong(MetaStruct(CurrentParent).MetaBytes, rawoffset + 80))) + vertex_offset + indeces_offset
                                        Dim tri_stream(decomp_size + 6) As Byte

                                        Dim check_byte(5) As Byte

                                        oldrsize = UBound(MetaStruct(CurrentParent).RawDataBytes) + 1
                                        MetaStruct(CurrentParent).HasRawData = True

                                        ' The value at +88 is copied to +32.
                                        Array.Copy(MetaStruct(CurrentParent).MetaBytes, rawoffset + 88, MetaStruct(CurrentParent).MetaBytes, rawoffset + 32, 4)
                                        HTCLib.HMTUtility.WriteInt(MetaStruct(CurrentParent).MetaBytes, decomp_vert, rawoffset + 56)
                                        ' Vertex and index space are added in one step; the loops
                                        ' below fill it in that order.
                                        ReDim Preserve MetaStruct(CurrentParent).RawDataBytes(UBound(MetaStruct(CurrentParent).RawDataBytes) + bmw + decomp_size)
                                        For c As Integer = 0 To bmw - 1 Step 68
                                            For i As Integer = 0 To 67 Step 4 'Reverses the vertex bytes to big-endian for game engine.
                                                ' Within each 68-byte record, bytes 56 to 59 are
                                                ' reversed as two shorts, and a second short of FFFF
                                                ' becomes 0; every other 4-byte word is reversed
                                                ' whole.
                                                If i >= 56 AndAlso i < 60 Then
                                                    m.GetBytes((bmw_offset + c + i), 4, buffer)
                                                    Array.Reverse(buffer, 0, 2)
                                                    Array.Reverse(buffer, 2, 2)
                                                    If buffer(2) = &HFF AndAlso buffer(3) = &HFF Then buffer(2) = 0 : buffer(3) = 0
                                                Else
                                                    m.GetBytes((bmw_offset + c + i), 4, buffer)
                                                    Array.Reverse(buffer, 0, 4)
                                                End If

                                                Array.Copy(buffer, 0, MetaStruct(CurrentParent).RawDataBytes, oldrsize + i + c, 4)
                                            Next
                                        Next
                                        ' Start of the index area, equal to the old length plus
                                        ' the vertex bytes.
                                        oldrsize = MetaStruct(CurrentParent).RawDataBytes.Length - decomp_size
                                        ' Reads decomp_size + 7 bytes, so the extra 6 bytes used
                                        ' below are already in tri_stream.
                                        m.GetBytes(bmw_ind, UBound(tri_stream) + 1, tri_stream)
                                        ' Six bytes starting at decomp_size + 1 are read;
                                        ' check_byte(4) is the byte at decomp_size + 5.
                                        m.GetBytes(bmw_ind + UBound(tri_stream) - 5, UBound(check_byte) + 1, check_byte)
                                        If check_byte(4) = &HFF Then ' Triangle strip with a restart index on last triangle
                                            ' Six more index bytes are kept, the count at +56 goes
                                            ' up by one, and the loop below covers them.
                                            ReDim Preserve MetaStruct(CurrentParent).RawDataBytes(UBound(MetaStruct(CurrentParent).RawDataBytes) + 6)
                                            HTCLib.HMTUtility.WriteInt(MetaStruct(CurrentParent).MetaBytes, HTCLib.HMTUtility.ByteToLong(MetaStruct(CurrentParent).MetaBytes, 56 + rawoffset) + 1, 56 + rawoffset)
                                            decomp_size += 6
                                        End If
                                        For i As Integer = 0 To decomp_size - 1 Step 2 'turn little-endian triangle strips into big-endian
                                            MetaStruct(CurrentParent).RawDataBytes(i + oldrsize) = tri_stream(i + 1)
                                            MetaStruct(CurrentParent).RawDataBytes(i + oldrsize + 1) = tri_stream(i)

                                        Next

                                    ' Runs only when the field's int is nonzero, like every kind
                                    ' here. Attribute 2 selects the action.
                                    Case "attribute"
                                        Dim halgbum As String = s.GetAttribute(2)
                                        Select Case halgbum
                                            Case "BitmapPixelOffset"
                                                ' Makes the stored offset relative to the most
                                                ' recent bitmap command's first entry; 0x5000 with a
                                                ' first offset of 0x4000 becomes 0x1000.
                                                HTCLib.HMTUtility.WriteInt(MetaStruct(CurrentParent).MetaBytes, (HTCLib.HMTUtility.ByteToLong(MetaStruct(CurrentParent).MetaBytes, rawoffset) - first_pixel_offset), rawoffset)
                                            Case "AnimationData"
                                                ' Caches this block's node count, flag masks and
                                                ' type count for the animationdd and animationfd
                                                ' commands that follow. oldstyleanim is bit 0 of the
                                                ' short at +58.
                                                vcount = HTCLib.HMTUtility.ByteToShort(MetaStruct(CurrentParent).MetaBytes, MetaStruct(CurrentParent).CurrentBlockStartOffset + 44)
                                                node_scale_curr(0) = HTCLib.HMTUtility.ByteToLong(MetaStruct(CurrentParent).MetaBytes, MetaStruct(CurrentParent).CurrentBlockStartOffset + 92)
                                                node_scale_curr(1) = HTCLib.HMTUtility.ByteToLong(MetaStruct(CurrentParent).MetaBytes, MetaStruct(CurrentParent).CurrentBlockStartOffset + 96)
                                                anim_frames_curr(0) = HTCLib.HMTUtility.ByteToLong(MetaStruct(CurrentParent).MetaBytes, MetaStruct(CurrentParent).CurrentBlockStartOffset + 108)
                                                anim_frames_curr(1) = HTCLib.HMTUtility.ByteToLong(MetaStruct(CurrentParent).MetaBytes, MetaStruct(CurrentParent).CurrentBlockStartOffset + 112)
                                                node_versus_list(0) = HTCLib.HMTUtility.ByteToLong(MetaStruct(CurrentParent).MetaBytes, MetaStruct(CurrentParent).CurrentBlockStartOffset + 124)
                                                node_versus_list(1) = HTCLib.HMTUtility.ByteToLong(MetaStruct(CurrentParent).MetaBytes, MetaStruct(CurrentParent).CurrentBlockStartOffset + 128)
                                                node_type_count = HTCLib.HMTUtility.ByteToShort(MetaStruct(CurrentParent).MetaBytes, MetaStruct(CurrentParent).CurrentBlockStartOffset + 34)
                                                node_preapply = HTCLib.HMTUtility.ByteToShort(MetaStruct(CurrentParent).MetaBytes, MetaStruct(CurrentParent).CurrentBlockStartOffset + 36)
                                                node_start = HTCLib.HMTUtility.ByteToShort(MetaStruct(CurrentParent).MetaBytes, MetaStruct(CurrentParent).CurrentBlockStartOffset + 58)
                                                oldstyleanim = node_equals(0, node_start)
                                        End Select
                                    ' For each node, perm is its bit and layer is its mask word;
                                    ' node 35 gives perm 3, layer 1. A cleared bit in the frame
                                    ' mask reverses four shorts (8 bytes), in the scale mask three
                                    ' ints (12 bytes), and in the versus mask one int (4 bytes). j
                                    ' advances past each group.
                                    Case "animationdd"
                                        MetaStruct(CurrentParent).HasRawData = True
                                        oldrsize = UBound(MetaStruct(CurrentParent).RawDataBytes) + 1
                                        Dim tmpdbytes2(tmpptr - 1) As Byte
                                        m.GetBytes((tagbase_stream), (tmpptr), tmpdbytes2)

                                        Dim j As Integer = 0
                                        If vcount > 0 Then
                                            For node As Byte = 0 To CByte(vcount - 1)

                                                Dim perm As Integer = node And 31
                                                Dim layer As Integer = 0
                                                If node > perm Then layer = 1
                                                If node_equals(perm, anim_frames_curr(layer)) = False Then
                                                    For swapOffset As Integer = 0 To 3 * 2 Step 2
                                                        Array.Reverse(tmpdbytes2, j + swapOffset, 2)
                                                    Next
                                                    j += 2 * 4
                                                End If
                                                If node_equals(perm, node_scale_curr(layer)) = False Then
                                                    For swapOffset As Integer = 0 To 2 * 4 Step 4
                                                        Array.Reverse(tmpdbytes2, j + swapOffset, 4)
                                                    Next
                                                    j += 3 * 4
                                                End If
                                                If node_equals(perm, node_versus_list(layer)) = False Then
                                                    Array.Reverse(tmpdbytes2, j, 4)
                                                    j += 4
                                                End If
                                            Next
                                        End If
                                        ReDim Preserve MetaStruct(CurrentParent).RawDataBytes(UBound(MetaStruct(CurrentParent).RawDataBytes) + tmpptr)
                                        For i As Integer = 0 To tmpptr - 1
                                            MetaStruct(CurrentParent).RawDataBytes(oldrsize + i) = tmpdbytes2(i)

                                        Next

                                    ' Old-style data gets j bytes of zeros put in front of it.
                                    ' First j counts 8/12/4 bytes for each cleared flag, giving
                                    ' pretotallen, which is written at rawoffset - 20. Then
                                    ' node_type_count times the set-flag bytes are added. For
                                    ' example, 40 with 3 × 8 gives 64, so 100 data bytes become
                                    ' 164; rawoffset gets 124 and rawoffset - 24 gets 24.
                                    Case "animationfd"

                                        MetaStruct(CurrentParent).HasRawData = True
                                        oldrsize = UBound(MetaStruct(CurrentParent).RawDataBytes) + 1
                                        Dim tempdbytes(tmpptr - 1) As Byte
                                        m.GetBytes((tagbase_stream), tmpptr, tempdbytes)
                                        Dim j As Integer = 0
                                        If oldstyleanim = True Then
                                            If vcount > 0 Then
                                                For node As Byte = 0 To CByte(vcount - 1)
                                                    Dim perm As Integer = node And 31
                                                    Dim layer As Integer = 0

                                                    If node > perm Then layer = 1
                                                    If node_equals(perm, anim_frames_curr(layer)) = False Then
                                                        j += 8
                                                    End If
                                                    If node_equals(perm, node_scale_curr(layer)) = False Then
                                                        j += 12
                                                    End If
                                                    If node_equals(perm, node_versus_list(layer)) = False Then
                                                        j += 4
                                                    End If

                                                Next
                                            End If
                                            pretotallen = j

                                            HTCLib.HMTUtility.WriteInt(MetaStruct(CurrentParent).MetaBytes, j, rawoffset - 20)
                                            If vcount > 0 AndAlso node_type_count > 0 Then
                                                For perm As Integer = 0 To node_type_count - 1
                                                    For index As Integer = 0 To vcount - 1
                                                        Dim nodeBit As Integer = index And 31
                                                        Dim layer As Integer = 0
                                                        If index > nodeBit Then layer = 1
                                                        If node_equals(nodeBit, anim_frames_curr(layer)) = True Then
                                                            j += 8
                                                        End If
                                                        If node_equals(nodeBit, node_scale_curr(layer)) = True Then
                                                            j += 12
                                                        End If
                                                        If node_equals(nodeBit, node_versus_list(layer)) = True Then
                                                            j += 4
                                                        End If
                                                    Next
                                                Next

                                            End If
                                            ReDim rawbytes_new(j + tmpptr - 1)
                                            Array.Copy(tempdbytes, 0, rawbytes_new, j, tmpptr)
                                            ReDim Preserve tempdbytes(UBound(tempdbytes) + j)
                                            tempdbytes = rawbytes_new
                                            tmpptr += j



                                            HTCLib.HMTUtility.WriteInt(MetaStruct(CurrentParent).MetaBytes, tempdbytes.Length - pretotallen, rawoffset)
                                            HTCLib.HMTUtility.WriteInt(MetaStruct(CurrentParent).MetaBytes, j - pretotallen, rawoffset - 24)
                                        Else
                                            ' Newer data is not resized. Instead, the set-flag
                                            ' groups are byte-reversed in place, repeated once per
                                            ' node type.
                                            If vcount > 0 AndAlso node_type_count > 0 Then
                                                For perm As Integer = 0 To node_type_count - 1
                                                    For index As Integer = 0 To vcount - 1
                                                        Dim nodeBit As Integer = index And 31
                                                        Dim layer As Integer = 0
                                                        If index > nodeBit Then layer = 1
                                                        If node_equals(nodeBit, anim_frames_curr(layer)) = True Then
                                                            For swapOffset As Integer = 0 To 6 Step 2
                                                                Array.Reverse(tempdbytes, j + swapOffset, 2)
                                                            Next
                                                            j += 8
                                                        End If
                                                        If node_equals(nodeBit, node_scale_curr(layer)) = True Then
                                                            For swapOffset As Integer = 0 To 8 Step 4
                                                                Array.Reverse(tempdbytes, j + swapOffset, 4)
                                                            Next
                                                            j += 12
                                                        End If
                                                        If node_equals(nodeBit, node_versus_list(layer)) = True Then
                                                            Array.Reverse(tempdbytes, j, 4)
                                                            j += 4
                                                        End If
                                                    Next
                                                Next
                                            End If
                                        End If
                                        ReDim Preserve MetaStruct(CurrentParent).RawDataBytes(UBound(MetaStruct(CurrentParent).RawDataBytes) + tmpptr)
                                        For i As Integer = 0 To tmpptr - 1
                                            MetaStruct(CurrentParent).RawDataBytes(oldrsize + i) = tempdbytes(i)
                                        Next

                                    ' Reverses each 4-byte word of the data.
                                    Case "animationfi"
                                        MetaStruct(CurrentParent).HasRawData = True
                                        oldrsize = UBound(MetaStruct(CurrentParent).RawDataBytes) + 1
                                        Dim tempdbytes(tmpptr - 1) As Byte
                                        m.GetBytes((tagbase_stream), tmpptr, tempdbytes)
                                        For i As Integer = 0 To tmpptr - 2 Step 4
                                            Array.Reverse(tempdbytes, i, 4)
                                        Next

                                        ReDim Preserve MetaStruct(CurrentParent).RawDataBytes(UBound(MetaStruct(CurrentParent).RawDataBytes) + tmpptr)
                                        For i As Integer = 0 To tmpptr - 1
                                            MetaStruct(CurrentParent).RawDataBytes(oldrsize + i) = tempdbytes(i)
                                        Next

                                    ' Copies tmpptr bytes unchanged; bspverticesuncompressed below
                                    ' does the same.
                                    Case "generic"
                                        MetaStruct(CurrentParent).HasRawData = True
                                        oldrsize = UBound(MetaStruct(CurrentParent).RawDataBytes) + 1
                                        Dim tempdbytes(tmpptr - 1) As Byte
                                        m.GetBytes(tagbase_stream, tmpptr, tempdbytes)
                                        ReDim Preserve MetaStruct(CurrentParent).RawDataBytes(UBound(MetaStruct(CurrentParent).RawDataBytes) + tmpptr)
                                        Array.Copy(tempdbytes, 0, MetaStruct(CurrentParent).RawDataBytes, oldrsize, tmpptr)

                                    Case "bspverticesuncompressed"
                                        MetaStruct(CurrentParent).HasRawData = True
                                        oldrsize = UBound(MetaStruct(CurrentParent).RawDataBytes) + 1
                                        Dim tempdbytes(tmpptr - 1) As Byte
                                        m.GetBytes(tagbase_stream, tmpptr, tempdbytes)
                                        ReDim Preserve MetaStruct(CurrentParent).RawDataBytes(UBound(MetaStruct(CurrentParent).RawDataBytes) + tmpptr)
                                        Array.Copy(tempdbytes, 0, MetaStruct(CurrentParent).RawDataBytes, oldrsize, tmpptr)

                                    ' The size comes from counts at rawoffset - 56 and - 36, 32
                                    ' bytes per vertex and 8 per lightmap vertex, so 100 and 100
                                    ' give 4000. That size is written into the field and appended
                                    ' as zeros; no data is read from the map.
                                    Case "bspverticescompressed"


                                        MetaStruct(CurrentParent).HasRawData = True

                                        oldrsize = UBound(MetaStruct(CurrentParent).RawDataBytes) + 1
                                        Dim vertex_count As Integer = HTCLib.HMTUtility.ByteToLong(MetaStruct(CurrentParent).MetaBytes, rawoffset - 56)
                                        Dim lightmap_vertex_count As Integer = HTCLib.HMTUtility.ByteToLong(MetaStruct(CurrentParent).MetaBytes, rawoffset - 36)


                                        tmpptr = 32 * vertex_count + 8 * lightmap_vertex_count
                                        If tmpptr <> 0 Then
                                            Dim tempdbytes(tmpptr - 1) As Byte
                                            HTCLib.HMTUtility.WriteInt(MetaStruct(CurrentParent).MetaBytes, tmpptr, rawoffset)
                                            ReDim Preserve MetaStruct(CurrentParent).RawDataBytes(UBound(MetaStruct(CurrentParent).RawDataBytes) + tmpptr)
                                            Array.Copy(tempdbytes, 0, MetaStruct(CurrentParent).RawDataBytes, oldrsize, tmpptr)
                                        End If
                                    ' Header fields from 32 to 55 are reversed as shorts and ints.
                                    ' Then each 20-byte record from 56 has four shorts and three
                                    ' ints reversed; 96 bytes give records at 56 and 76.
                                    Case "scriptsyntax"

                                        MetaStruct(CurrentParent).HasRawData = True

                                        oldrsize = UBound(MetaStruct(CurrentParent).RawDataBytes) + 1
                                        Dim tempdbytes(tmpptr - 1) As Byte
                                        m.GetBytes((tagbase_stream), tmpptr, tempdbytes)
                                        Array.Reverse(tempdbytes, 32, 2)
                                        Array.Reverse(tempdbytes, 34, 2)
                                        Array.Reverse(tempdbytes, 40, 4)
                                        Array.Reverse(tempdbytes, 44, 2)
                                        Array.Reverse(tempdbytes, 46, 2)
                                        Array.Reverse(tempdbytes, 48, 2)
                                        Array.Reverse(tempdbytes, 50, 2)
                                        Array.Reverse(tempdbytes, 52, 4)
                                        For i As Integer = 56 To tmpptr - 20 Step 20
                                            Array.Reverse(tempdbytes, i, 2)
                                            Array.Reverse(tempdbytes, i + 2, 2)
                                            Array.Reverse(tempdbytes, i + 4, 2)
                                            Array.Reverse(tempdbytes, i + 6, 2)
                                            Array.Reverse(tempdbytes, i + 8, 4)
                                            Array.Reverse(tempdbytes, i + 12, 4)
                                            Array.Reverse(tempdbytes, i + 16, 4)
                                        Next
                                        ReDim Preserve MetaStruct(CurrentParent).RawDataBytes(UBound(MetaStruct(CurrentParent).RawDataBytes) + tmpptr)
                                        For i As Integer = 0 To tmpptr - 1
                                            MetaStruct(CurrentParent).RawDataBytes(oldrsize + i) = tempdbytes(i)
                                        Next
                                End Select

                            End If

                    End Select
                Loop Until s.EndOfList()
            Catch ex As Exception
                ' Output stream and list file are closed before the dialog, so the listing below
                ' reads only the parser.
                s.Close()
                SaveFile.Close()
                If Len(importtaglist) > 0 Then CacheTagList.Close()
                Dim errForm As New ErrorHandler
                Dim scriptLines As New ArrayList
                Dim errorLine As Integer = s.CurrentLine
                s.CurrentLine = -1
                Dim lineText As String = Nothing
                For lineIndex As Integer = 0 To s.LineCount() - 1
                    s.NextLine()
                    lineText = Space(s.ExDepth() * 4)
                    If s.ExIsStartElement Then
                        lineText = lineText & "<" & s.ExName()
                        For attrIndex As Integer = 0 To s.ExAttributeCount() - 1
                            lineText = lineText & " " & s.GetAttributeName(attrIndex) & "=" & """" & s.GetAttribute(attrIndex) & """"
                        Next
                        If s.ExIsEmptyElement Then
                            lineText &= "/>"
                        Else
                            lineText &= ">"
                        End If
                    Else
                        lineText = lineText & "</" & s.ExName() & ">"
                    End If
                    If lineIndex = errorLine Then
                        lineText &= "  %ErrorHere%"
                    End If
                    scriptLines.Add(lineText)
                Next
                ' The dialog gets the exception, tag path, tag name, listing and root offset.
                errForm.SetException(ex, m.indexItem(intID).filePath, Me.GetTagName(ScriptFilename))
                errForm.SetMoreInfo(errorLine, scriptLines, struct_header)
                errForm.ShowDialog()
                pBar.Value = 0
                pBar.Maximum = 4
                grstream.Close()
                Return 0
            End Try

            grstream.ExtractionText.Text = "Writing Tag, please wait..."

            ' Slots are written in ID order; a child always has a higher ID than its parent, so
            ' parent meta comes first. Override slots write only raw data. Other slots write
            ' inherited raw data, all blocks of meta, then their own raw data, and every raw loop
            ' starts at 1 to skip the placeholder.
            For i As Integer = 0 To LastID
                If MetaStruct(i).RawDataOverride = True Then
                    If MetaStruct(i).HasRawData = True Then
                        For id1 As Integer = 1 To UBound(MetaStruct(i).RawDataBytes)
                            br.Write(MetaStruct(i).RawDataBytes(id1))

                        Next
                    End If
                Else
                    If MetaStruct(i).HasPreRawData = True Then
                        For id1 As Integer = 1 To UBound(MetaStruct(i).PreviousRawDataBytes)
                            br.Write(MetaStruct(i).PreviousRawDataBytes(id1))

                        Next
                    End If
                    For id1 As Integer = 0 To MetaStruct(i).Size - 1
                        br.Write(MetaStruct(i).MetaBytes(id1))

                    Next
                    If MetaStruct(i).HasRawData = True Then
                        For id1 As Integer = 1 To UBound(MetaStruct(i).RawDataBytes)
                            br.Write(MetaStruct(i).RawDataBytes(id1))

                        Next
                    End If
                End If
            Next

            s.Close()
            ' In stream mode the BinaryWriter is left open, because closing it would close the
            ' MemoryStream handed out in st; the stream's position is at its end.
            If useStream = True Then
                st = SaveFile
            Else
                SaveFile.Close() 'Closes the new file after editing
                br.Close()
            End If

' Reached after writing, or directly when a recursive tag is skipped.
NextTag:
            ' A non-recursive call ends here; later passes take intID from the pending stack.
            If recursive = False Then Exit Do Else reloadAllRefs = True
            ScriptFilename = oldsavaescriptlocationawesomelybinfix
            SaveAsFilename = oldsavestuff

            ' With more than one slot, the finished tag is recorded and the next pending tag
            ' becomes the top. A single slot holds only the tag just done, or the empty initial
            ' slot, so the run ends.
            If UBound(RecursiveTagsList) > 0 Then

                RemoveLastTag(intID)
            Else
                Exit Do
            End If
        Loop
        ' The list file is closed only after all passes.
        If Len(importtaglist) > 0 Then CacheTagList.Close()

        If ImportTags = True Then
            frmCheckTagList.ShowDialog()
        End If

        pBar.FindForm.Cursor = Cursors.Default
        pBar.Value = 0
        pBar.Maximum = 4
        grstream.Close()
        ' Rounded to 0.1 seconds; a negative difference, as when Timer passes midnight, is
        ' reported as 0.1.
        extractTimeTot = CSng(Math.Round(DateAndTime.Timer - extractTime, 1))

        If extractTimeTot < 0 Then
            extractTimeTot = 0.1
        End If
        Return extractTimeTot
    End Function
End Class
End Namespace
