' Implements a form for browsing and editing the XML scripts in the Scripts folder under the
' application's startup path, with the editing done by the StructDraw1 control. The file paths in
' ScriptFilenameList and the names in ListBox1 are parallel collections, and every handler reads
' both with the same ListBox1.SelectedIndex. Each switch, rename, create or delete saves or closes
' the current script in StructDraw1 before it touches the next one. The Loading flag is raised
' while the code sets the selection itself, so the SelectedIndexChanged handler does not save and
' reload in the middle of those steps.
Imports System.ComponentModel
Imports System.IO
Public Class ScriptEditor
    Inherits System.Windows.Forms.Form

#Region " Windows Form Designer generated code "

    ''' <summary>
    ''' Stored as a Byte; SaveFile returns OK or Cancel.
    ''' </summary>
    Public Enum SaveFileResult As Byte
        OK = 0
        Cancel = 1
        NoChanges = 2
    End Enum

    Public Sub New()
        MyBase.New()

        'This call is required by the Windows Form Designer.
        InitializeComponent()

    End Sub

    ''' <summary>
    ''' Passes straight through to StructDraw1, so the form keeps no renderer of its own.
    ''' </summary>
    Public Property Renderer() As TD.SandBar.IToolBarRenderer
        Get
            Return StructDraw1.Renderer
        End Get
        Set(ByVal Value As TD.SandBar.IToolBarRenderer)
            StructDraw1.Renderer = Value
        End Set
    End Property

#End Region

    Private Sub MenuButtonItem1_Activate(ByVal sender As Object, ByVal e As System.EventArgs)
        If OpenFileDialog1.ShowDialog = Windows.Forms.DialogResult.OK Then

        End If
    End Sub

    Private Sub MenuButtonItem4_Activate(ByVal sender As Object, ByVal e As System.EventArgs)
        Me.Close()
    End Sub


    ''' <summary>
    ''' Handled at form level: Delete removes the selection in StructDraw1, and Enter accepts its
    ''' changes.
    ''' </summary>
    Private Sub ScriptEditor_KeyUp(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles MyBase.KeyUp
        Select Case e.KeyCode
            Case Keys.Delete
                StructDraw1.RemoveSelected()
            Case Keys.Enter
                StructDraw1.AcceptChanges()
        End Select
    End Sub

    ''' <summary>
    ''' Saves in place when StructDraw1 reports an open file, otherwise asks for a path first.
    ''' </summary>
    Private Sub MenuButtonItem3_Activate(ByVal sender As Object, ByVal e As System.EventArgs)
        If StructDraw1.FileOpen Then
            StructDraw1.SaveFile("", True)
        Else
            If SaveFileDialog1.ShowDialog = Windows.Forms.DialogResult.OK Then
                StructDraw1.SaveFile(SaveFileDialog1.FileName, False)
            End If
        End If

    End Sub

    ''' <summary>
    ''' Runs on user clicks and on code that sets the selection. Loading makes it skip while another
    ''' operation is switching scripts.
    ''' </summary>
    Private Sub ListBox1_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ListBox1.SelectedIndexChanged
        If ListBox1.SelectedIndex = -1 Then
            Exit Sub
        End If
        If Loading = True Then Exit Sub
        Loading = True
        Try
            ' The script being left is saved before the selected one replaces it.
            StructDraw1.SaveFile("", True)
            StructDraw1.LoadScript(ScriptFilenameList(ListBox1.SelectedIndex))
            Filename = ScriptFilenameList(ListBox1.SelectedIndex)
            TextBox1.Text = ListBox1.SelectedItem
            Loading = False
        Catch
            MsgBox("Error reading script: " + ScriptFilenameList(ListBox1.SelectedIndex))
            Loading = False
        End Try
    End Sub

#Region "Variables"
    Dim Filename As String
    Dim Loading As Boolean
    Dim ScriptFilenameList As ArrayList
#End Region

    ''' <summary>
    ''' Fills both parallel collections from the .xml files in Scripts, then opens the first path.
    ''' </summary>
    Protected Overrides Sub OnLoad(ByVal e As System.EventArgs)
        Dim ScriptsFolder As String = Application.StartupPath & "\Scripts"
        ScriptFilenameList = New ArrayList

        For Each scriptFile As String In IO.Directory.GetFiles(ScriptsFolder)
            If LCase(scriptFile).EndsWith(".xml") Then

                ScriptFilenameList.Add(scriptFile)

                ' Strips the extension and then the folder: "...\Scripts\Door.xml" becomes
                ' "...\Scripts\Door", then "Door", and is listed as "door".
                Dim scriptDisplay As String = scriptFile.Remove(scriptFile.Length - 4, 4)
                scriptDisplay = scriptDisplay.Remove(0, scriptFile.LastIndexOf(IO.Path.DirectorySeparatorChar) + 1)
                ListBox1.Items.Add(LCase(scriptDisplay))

            End If
        Next
        If ListBox1.Items.Count > 0 Then
            ' Sorting the paths before loading makes the first path in sorted order the one that
            ' opens.
            ScriptFilenameList.Sort()
            StructDraw1.LoadScript(ScriptFilenameList(0))
            Filename = ScriptFilenameList(0)
            ' Loading is False here, so this fires SelectedIndexChanged, which also fills
            ' TextBox1.
            ListBox1.SelectedIndex = 0
        End If
        ListBox1.Sorted = False

    End Sub

    Protected Overrides Sub OnClosing(ByVal e As System.ComponentModel.CancelEventArgs)
        ' Saves the open script before the form closes.
        StructDraw1.SaveFile("", True)
    End Sub

    ''' <summary>
    ''' On Enter, a name that is already listed (compared in lowercase) is selected; otherwise the
    ''' selected script is renamed.
    ''' </summary>
    Private Sub TextBox1_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TextBox1.KeyDown
        If e.KeyCode = Keys.Enter Then
            If Loading Then Exit Sub
            If ListBox1.Items.IndexOf(LCase(TextBox1.Text)) <> -1 Then
                ListBox1.SelectedIndex = ListBox1.Items.IndexOf(LCase(TextBox1.Text))
            Else
                'New Name
                If ListBox1.SelectedIndex = -1 Then Exit Sub
                Loading = True
                ' The path keeps the typed case, but the list stores the lowercase name.
                Dim NewFilename As String = Application.StartupPath + "\Scripts\" & TextBox1.Text & ".xml"
                ' The script is closed in the editor before its file on disk is renamed, then
                ' loaded again from the new path.
                StructDraw1.CloseFile()
                Rename(ScriptFilenameList(ListBox1.SelectedIndex), NewFilename)
                ScriptFilenameList(ListBox1.SelectedIndex) = NewFilename
                ListBox1.Items(ListBox1.SelectedIndex) = LCase(TextBox1.Text)
                ListBox1.SelectedItem = LCase(TextBox1.Text)
                StructDraw1.LoadScript(ScriptFilenameList(ListBox1.SelectedIndex))
                Filename = ScriptFilenameList(ListBox1.SelectedIndex)
                Loading = False
            End If
        End If
    End Sub

    ''' <summary>
    ''' Creates an empty script named by the dialog's TagClass and refuses a name that is already
    ''' listed, compared in lowercase.
    ''' </summary>
    Private Sub OwnerButton1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles OwnerButton1.Click
        Dim ClassName As New InputTagClass
        If ClassName.ShowDialog = Windows.Forms.DialogResult.OK Then
            If ClassName.TagClass <> "" Then
                If ListBox1.Items.IndexOf(LCase(ClassName.TagClass)) = -1 Then
                    Loading = True
                    Dim NewFilename As String = Application.StartupPath + "\Scripts\" & ClassName.TagClass & ".xml"
                    ' Saves and closes the current script, then creates a new one and saves it
                    ' under the new path before it is listed.
                    StructDraw1.SaveFile("", True)
                    StructDraw1.CloseFile()
                    ScriptFilenameList.Add(NewFilename)
                    StructDraw1.NewFile()
                    StructDraw1.SaveFile(NewFilename, False)
                    StructDraw1.CloseFile()

                    ListBox1.Items.Add(LCase(ClassName.TagClass))
                    ' Loading is still True, so this selection does not trigger the save and
                    ' reload in SelectedIndexChanged.
                    ListBox1.SelectedItem = LCase(ClassName.TagClass)
                    StructDraw1.LoadScript(ScriptFilenameList(ListBox1.SelectedIndex))
                    Filename = ScriptFilenameList(ListBox1.SelectedIndex)
                    Loading = False
                Else
                    MsgBox("File already exists!")
                    ListBox1.SelectedIndex = ListBox1.Items.IndexOf(LCase(ClassName.TagClass))
                End If
            End If
        End If
    End Sub

    ''' <summary>
    ''' Deletes the selected script after confirmation and removes it from both collections at the
    ''' same index so they stay aligned.
    ''' </summary>
    Private Sub OwnerButton2_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles OwnerButton2.Click
        If ListBox1.SelectedIndex = -1 Then Exit Sub
        If MsgBox("Are you sure you want to delete '" & TextBox1.Text & "'?", MsgBoxStyle.YesNo) = MsgBoxResult.Yes Then
            Loading = True
            StructDraw1.CloseFile()
            File.Delete(ScriptFilenameList(ListBox1.SelectedIndex))
            ScriptFilenameList.RemoveAt(ListBox1.SelectedIndex)
            ListBox1.Items.RemoveAt(ListBox1.SelectedIndex)
            ' Opens the first remaining script; when none are left, nothing is loaded.
            If ListBox1.Items.Count > 0 Then
                ListBox1.SelectedIndex = 0
                StructDraw1.LoadScript(ScriptFilenameList(ListBox1.SelectedIndex))
                Filename = ScriptFilenameList(ListBox1.SelectedIndex)
            End If
            Loading = False
        End If

    End Sub

    ''' <summary>
    ''' Recreates the file at Filename if it exists; otherwise it asks for a path and returns Cancel
    ''' when the dialog is dismissed.
    ''' </summary>
    Function SaveFile() As SaveFileResult
        Dim Writer As StreamWriter
        If File.Exists(Filename) Then
            File.Delete(Filename)
            Writer = New StreamWriter(New FileStream(Filename, IO.FileMode.Create))
        Else
            If SaveFileDialog1.ShowDialog = Windows.Forms.DialogResult.OK Then
                Writer = New StreamWriter(New FileStream(SaveFileDialog1.FileName, IO.FileMode.Create))
            Else
                Return SaveFileResult.Cancel
            End If
        End If

        Writer.Close()

        Return SaveFileResult.OK
    End Function
End Class
