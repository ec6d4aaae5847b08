Imports System.IO

''' <summary>
''' A map file of the game (its cache file): the 2048-byte header ('head' ... 'foot'), the tag index
''' at the header's index offset (a 40-byte index header, then a 32-byte entry for each tag) and the
''' tags' data, whose pointers are memory addresses: an address less intMagic is a file offset.
''' </summary>
Public Class Map

    <Flags()> Public Enum eOpenFile
        FileI_notFound = 1
        FileI_notHaloFile = 2
        FileI_InUse = 4
        FileI_V6 = 8
        FileI_V7 = 16
        FileI_V8 = 32
        FileI_Trial = 64
    End Enum

    Public Enum eReadFile
        Success
        Error_badFile
    End Enum

    Public Structure TAG_STRUCT
        Public tag As String
        Public name As String
    End Structure

    Public Structure FILE_HEADER
        Public version As Integer
        Public indexOffset As Integer
        Public metaSize As Integer
        Public name As String
        Public builddate As String
        ''' <summary>
        ''' Whether the header names a tag of the map as its map info (a string list).
        ''' </summary>
        Public hasInfo As Boolean
        ''' <summary>
        ''' The index (in indexItem) of the map info tag.
        ''' </summary>
        Public mapinfoTagID As Integer
    End Structure

    Public Structure INDEX_HEADER
        Public tagcount As Integer
        Public vertex_offset As Integer
        Public indeces_offset As Integer
    End Structure

    Public Structure FILE_DATA
        ''' <summary>
        ''' The entry's three classes (the tag's own, then its parents') as the file holds them.
        ''' </summary>
        Public tagclass() As Byte
        Public id As Integer
        Public rawdatainmap As Integer
    End Structure

    Public Structure INDEX_ITEM
        Public tagClass As String
        Public filePath As String
        ''' <summary>
        ''' Where the tag's index entry lies in the file.
        ''' </summary>
        Public offset As Integer
        Public magic_metadata_offset As Integer
        Public estimatedMetaSize As Integer
        Public fileData As FILE_DATA
    End Structure

    Private Const HEAD As Integer = &H68656164
    Private Const FOOT As Integer = &H666F6F74
    ''' <summary>
    ''' Where the header keeps the ID of the map info tag (0 for none).
    ''' </summary>
    Private Const MAPINFO_OFFSET As Integer = &H7F8

    ''' <summary>
    ''' The names of the game's tag classes, each after its four-character class.
    ''' </summary>
    Private Const CLASS_NAMES As String = "actractor|actvactor_variant|ant!antenna|antrmodel_animations|bipdbiped|bitmbitmap|" & _
        "boomspheroid|cdmgcontinuous_damage_effect|collmodel_collision_geometry|colocolor_table|contcontrail|" & _
        "ctrldevice_control|decadecal|DeLaui_widget_definition|devcinput_device_defaults|devidevice|" & _
        "dobcdetail_object_collection|effeeffect|eleclightning|eqipequipment|flagflag|fog fog|fontfont|" & _
        "footmaterial_effects|garbgarbage|glw!glow|grhigrenade_hud_interface|hmt hud_message_text|hud#hud_number|" & _
        "hudghud_globals|itemitem|itmcitem_collection|jpt!damage_effect|lenslens_flare|lifidevice_light_fixture|" & _
        "lighlight|lsndsound_looping|machdevice_machine|matgglobals|metrmeter|mgs2light_volume|mod2gbxmodel|" & _
        "modemodel|mplymultiplayer_scenario_description|ngprpreferences_network_game|objeobject|partparticle|" & _
        "pctlparticle_system|physphysics|placplaceholder|pphypoint_physics|projprojectile|rainweather_particle_system|" & _
        "sbspscenario_structure_bsp|scenscenery|scexshader_transparent_chicago_extended|schishader_transparent_chicago|" & _
        "scnrscenario|senvshader_environment|sglashader_transparent_glass|shdrshader|sky sky|smetshader_transparent_meter|" & _
        "snd!sound|sndesound_environment|sososhader_model|sotrshader_transparent_generic|Soului_widget_collection|" & _
        "splashader_transparent_plasma|sscesound_scenery|str#string_list|swatshader_transparent_water|tagctag_collection|" & _
        "trakcamera_track|udlgdialogue|unhiunit_hud_interface|unitunit|ustrunicode_string_list|vckyvirtual_keyboard|" & _
        "vehivehicle|weapweapon|windwind|wphiweapon_hud_interface"

    Public fs As FileStream
    Public strFilename As String
    Public fileHeader As FILE_HEADER
    Public indexHeader As INDEX_HEADER
    ''' <summary>
    ''' The tags, from 1 to indexHeader.tagcount.
    ''' </summary>
    Public indexItem() As INDEX_ITEM
    ''' <summary>
    ''' The classes of the map's tags, each once, with their names.
    ''' </summary>
    Public cTagTypes() As TAG_STRUCT
    Public intMagic As Integer
    ''' <summary>
    ''' PC maps, and of those Custom Edition maps, whose bitmaps and sounds may lie in the shared
    ''' bitmaps.map and sounds.map.
    ''' </summary>
    Public pc, ce As Boolean
    Public bFileInUse As Boolean
    Public UseNewName As Boolean
    ''' <summary>
    ''' The files the last ExportTag wrote, when it was asked for the list.
    ''' </summary>
    Public LastTagList As ArrayList

    Public Event SaveMeta_Status(ByVal intValue As Integer)

    Public ReadOnly Property MapName() As String
        Get
            Return fileHeader.name
        End Get
    End Property

    ''' <summary>
    ''' Opens the file and checks its header. Maps of the PC header (versions 7 and 609) give
    ''' FileI_V7; a file of another layout or version gives FileI_notHaloFile.
    ''' </summary>
    Public Function OpenFile(ByVal filename As String) As eOpenFile
        If Not File.Exists(filename) Then Return eOpenFile.FileI_notFound
        Try
            fs = New FileStream(filename, FileMode.Open, FileAccess.ReadWrite, FileShare.Read)
        Catch ex As IOException
            Return eOpenFile.FileI_InUse
        End Try
        strFilename = filename

        Dim first() As Integer = Nothing
        Dim last() As Integer = Nothing
        If fs.Length >= 2048 Then
            GetInts(0, 2, first)
            GetInts(&H7FC, 1, last)
            If first(0) = HEAD AndAlso last(0) = FOOT AndAlso (first(1) = 7 OrElse first(1) = 609) Then
                Return eOpenFile.FileI_V7
            End If
        End If
        CloseFile()
        Return eOpenFile.FileI_notHaloFile
    End Function

    ''' <summary>
    ''' Reads the header and the tag index of a file that OpenFile opened.
    ''' </summary>
    Public Function ReadFile(ByVal flags As eOpenFile) As eReadFile
        If flags <> eOpenFile.FileI_V7 Then Return eReadFile.Error_badFile
        Try
            Dim ints() As Integer = Nothing
            GetInts(0, 6, ints)
            fileHeader.version = ints(1)
            fileHeader.indexOffset = ints(4)
            fileHeader.metaSize = ints(5)
            fileHeader.name = ReadString(32, 32)
            fileHeader.builddate = ReadString(64, 32)
            pc = True
            ce = (fileHeader.version = 609)

            GetInts(fileHeader.indexOffset, 10, ints)
            intMagic = ints(0) - (fileHeader.indexOffset + 40)
            indexHeader.tagcount = ints(3)
            indexHeader.vertex_offset = ints(5)
            indexHeader.indeces_offset = ints(7)

            ReDim indexItem(indexHeader.tagcount)
            Dim classes As New ArrayList
            For i As Integer = 1 To indexHeader.tagcount
                With indexItem(i)
                    .offset = fileHeader.indexOffset + 40 + (i - 1) * 32
                    ReDim .fileData.tagclass(11)
                    GetBytes(.offset, 12, .fileData.tagclass)
                    GetInts(.offset + 12, 4, ints)
                    .fileData.id = ints(0)
                    .filePath = ReadString(ints(1) - intMagic, 256)
                    .magic_metadata_offset = ints(2) - intMagic
                    .fileData.rawdatainmap = ints(3)
                    .tagClass = getTagClass(.fileData.tagclass, 1)
                    If Not classes.Contains(.tagClass) Then classes.Add(.tagClass)
                End With
            Next

            ' A tag's meta is taken to run to the next tag's, the last tag's to the end of the tag data.
            For i As Integer = 1 To indexHeader.tagcount
                Dim nextOffset As Integer = fileHeader.indexOffset + fileHeader.metaSize
                For j As Integer = 1 To indexHeader.tagcount
                    If indexItem(j).magic_metadata_offset > indexItem(i).magic_metadata_offset AndAlso indexItem(j).magic_metadata_offset < nextOffset Then
                        nextOffset = indexItem(j).magic_metadata_offset
                    End If
                Next
                indexItem(i).estimatedMetaSize = nextOffset - indexItem(i).magic_metadata_offset
            Next

            ReDim cTagTypes(classes.Count - 1)
            For i As Integer = 0 To classes.Count - 1
                cTagTypes(i).tag = classes(i)
                cTagTypes(i).name = classes(i)
                For Each entry As String In CLASS_NAMES.Split("|"c)
                    If entry.StartsWith(cTagTypes(i).tag, StringComparison.Ordinal) Then cTagTypes(i).name = entry.Substring(4)
                Next
            Next

            GetInts(MAPINFO_OFFSET, 1, ints)
            fileHeader.hasInfo = IsID(ints(0))
            If fileHeader.hasInfo Then fileHeader.mapinfoTagID = LocateByID(ints(0))
            Return eReadFile.Success
        Catch ex As Exception
            Return eReadFile.Error_badFile
        End Try
    End Function

    Public Sub CloseFile()
        fs.Close()
    End Sub

    ''' <summary>
    ''' Clears the map info tag from the file's header.
    ''' </summary>
    Public Sub RemoveMapInfo()
        fs.Seek(MAPINFO_OFFSET, SeekOrigin.Begin)
        fs.Write(New Byte(3) {}, 0, 4)
        fs.Flush()
        fileHeader.hasInfo = False
    End Sub

    ''' <summary>
    ''' The class at position n (1 = the tag's own, 2 and 3 its parents'); "" where there is none.
    ''' </summary>
    Public Function getTagClass(ByVal tagclass() As Byte, ByVal n As Integer) As String
        Dim start As Integer = (n - 1) * 4
        If BitConverter.ToInt32(tagclass, start) = -1 Then Return ""
        Return ChrW(tagclass(start + 3)) & ChrW(tagclass(start + 2)) & ChrW(tagclass(start + 1)) & ChrW(tagclass(start))
    End Function

    ''' <summary>
    ''' The index in indexItem of the tag with this ID, or -1.
    ''' </summary>
    Public Function LocateByID(ByVal id As Integer) As Integer
        For i As Integer = 1 To indexHeader.tagcount
            If indexItem(i).fileData.id = id Then Return i
        Next
        Return -1
    End Function

    Public Function IsID(ByVal id As Integer) As Boolean
        Return LocateByID(id) <> -1
    End Function

    ''' <summary>
    ''' The paths of the tags of one class, in index order.
    ''' </summary>
    Public Function GetTagFilenames(ByVal tagClass As String) As String()
        Dim names As New ArrayList
        For i As Integer = 1 To indexHeader.tagcount
            If indexItem(i).tagClass = tagClass Then names.Add(indexItem(i).filePath)
        Next
        Return names.ToArray(GetType(String))
    End Function

    Public Sub GetBytes(ByVal offset As Long, ByVal count As Integer, ByVal bytes() As Byte)
        fs.Seek(offset, SeekOrigin.Begin)
        fs.Read(bytes, 0, count)
    End Sub

    ''' <summary>
    ''' Reads count little-endian Integers into a new array.
    ''' </summary>
    Public Sub GetInts(ByVal offset As Long, ByVal count As Integer, ByRef ints() As Integer)
        Dim bytes(count * 4 - 1) As Byte
        GetBytes(offset, count * 4, bytes)
        ReDim ints(count - 1)
        Buffer.BlockCopy(bytes, 0, ints, 0, count * 4)
    End Sub

    Public Sub GetSingles(ByVal offset As Long, ByVal count As Integer, ByVal singles() As Single)
        Dim bytes(count * 4 - 1) As Byte
        GetBytes(offset, count * 4, bytes)
        Buffer.BlockCopy(bytes, 0, singles, 0, count * 4)
    End Sub

    ''' <summary>
    ''' The text at offset up to its first zero byte, at most length bytes.
    ''' </summary>
    Private Function ReadString(ByVal offset As Long, ByVal length As Integer) As String
        Dim bytes(length - 1) As Byte
        GetBytes(offset, length, bytes)
        Dim text As String = System.Text.Encoding.ASCII.GetString(bytes)
        If text.IndexOf(ChrW(0)) >= 0 Then text = text.Substring(0, text.IndexOf(ChrW(0)))
        Return text
    End Function

    Private Function ScriptFile(ByVal index As Integer) As String
        Return Application.StartupPath & "\Scripts\" & indexItem(index).tagClass & ".xml"
    End Function

    ''' <summary>
    ''' Converts a tag by its class's script from the Scripts folder beside the program: into
    ''' filename, or with every tag it refers to into a folder tree under folder when recursive.
    ''' With genList the written files are kept in LastTagList.
    ''' </summary>
    Public Sub ExportTag(ByVal index As Integer, ByVal filename As String, ByVal folder As String, ByVal recursive As Boolean, ByVal pBar As ProgressBar, ByVal genList As Boolean)
        Dim parser As New TagConversion.TagConversionScriptParser(Me, pBar)
        If recursive Then
            parser.ParseScript(index, Application.StartupPath, folder, True, False, Nothing, genList)
        Else
            parser.ParseScript(index, ScriptFile(index), filename, False, False, Nothing, genList)
        End If
        LastTagList = parser.UnsavedTagList
    End Sub

    ''' <summary>
    ''' The tag converted by its class's script into a stream; Nothing when the class has no script
    ''' or the conversion stopped.
    ''' </summary>
    Public Function ExtractToStream(ByVal index As Integer, ByVal pBar As ProgressBar) As Stream
        Dim st As Stream = Nothing
        If Not File.Exists(ScriptFile(index)) Then Return Nothing
        Dim parser As New TagConversion.TagConversionScriptParser(Me, pBar)
        parser.ParseScript(index, ScriptFile(index), "", False, True, st)
        Return st
    End Function

End Class
