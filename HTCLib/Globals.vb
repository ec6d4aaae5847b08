Imports System.IO

''' <summary>
''' The settings the programs and libraries share, kept between runs in HTC.cfg beside the program:
''' one value a line (the tags folder, the maps folder, the recent-file count, the toolbar layout,
''' then the recent files).
''' </summary>
Public Class Globals

    ''' <summary>
    ''' The folder tags are extracted to; an empty name, or one that does not exist, lets the save
    ''' dialogs start where they like.
    ''' </summary>
    Public Shared DefaultTagsFolder As String = ""
    Public Shared DefaultMapsFolder As String = ""
    ''' <summary>How many recent files the File menu lists, 0 to 10.</summary>
    Public Shared RecentFileListCount As Integer = 4
    ''' <summary>The recent files, the latest first.</summary>
    Public Shared RecentFileFilenames() As String = New String(9) {"", "", "", "", "", "", "", "", "", ""}
    ''' <summary>The toolbar layout; "NULL" is none saved.</summary>
    Public Shared LayoutString As String = "NULL"

    Public Shared ReadOnly Property SettingsFile() As String
        Get
            Return System.Windows.Forms.Application.StartupPath & "\HTC.cfg"
        End Get
    End Property

    Public Shared Sub LoadGlobals()
        If Not File.Exists(SettingsFile) Then Exit Sub
        Dim Reader As New StreamReader(SettingsFile)
        DefaultTagsFolder = Reader.ReadLine()
        DefaultMapsFolder = Reader.ReadLine()
        RecentFileListCount = CInt(Reader.ReadLine())
        LayoutString = Reader.ReadLine()
        For i As Integer = 0 To RecentFileFilenames.Length - 1
            RecentFileFilenames(i) = Reader.ReadLine() & ""
        Next
        Reader.Close()
    End Sub

    ''' <summary>
    ''' Writes the settings; ShowMessage tells the user where.
    ''' </summary>
    Public Shared Sub SaveGlobals(ByVal ShowMessage As Boolean)
        Dim Writer As New StreamWriter(SettingsFile)
        Writer.WriteLine(DefaultTagsFolder)
        Writer.WriteLine(DefaultMapsFolder)
        Writer.WriteLine(RecentFileListCount)
        Writer.WriteLine(LayoutString)
        For Each Filename As String In RecentFileFilenames
            Writer.WriteLine(Filename)
        Next
        Writer.Close()
        If ShowMessage Then MsgBox("Settings saved to " & SettingsFile)
    End Sub

    ''' <summary>
    ''' Puts a file at the top of the recent files, taking it out further down; the last drops off.
    ''' </summary>
    Public Shared Sub AddRecentFile(ByVal Filename As String)
        Dim Index As Integer = Array.IndexOf(RecentFileFilenames, Filename)
        If Index = -1 Then Index = RecentFileFilenames.Length - 1
        Array.Copy(RecentFileFilenames, 0, RecentFileFilenames, 1, Index)
        RecentFileFilenames(0) = Filename
    End Sub

    ''' <summary>
    ''' Takes a recent file out; the ones below it move up.
    ''' </summary>
    Public Shared Sub RemoveRecentFile(ByVal Index As Integer)
        Array.Copy(RecentFileFilenames, Index + 1, RecentFileFilenames, Index, RecentFileFilenames.Length - Index - 1)
        RecentFileFilenames(RecentFileFilenames.Length - 1) = ""
    End Sub

End Class
